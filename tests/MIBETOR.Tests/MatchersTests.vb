Imports System.IO
Imports ExcelDna.Integration.CustomUI
Imports MIBETOR
Imports NetOffice.ExcelApi
Imports Xunit

''' <summary>
''' The per-workbook controller (CaseInsensitiveMatchers): an invoice
''' workbook opened in Excel is registered with its document slots, task pane, settings, edit mode
''' and sheet-button commands. The slot sheet names are blank in the code, so the workbook's
''' document sheet is the sheet named "".
''' </summary>
Public Class MatchersTests
    ''' <summary>
    ''' Every test shares the one AddInHost.Instance, so each test must leave Host.Book active again
    ''' when it ends, as the Finally blocks do.
    ''' </summary>
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    ''' <summary>Opens a fresh invoice workbook (document sheet "" and "Settings"), runs the body on it, closes it.</summary>
    Private Sub WithInvoiceBook(body As Action(Of Workbook, CaseInsensitiveMatchers))
        ' A new GUID in the file name gives each call its own workbook, so its key is not one
        ' already registered in ReportConfigs.
        Dim file As String = Path.Combine(AddInHost.Folder, "invoice-" & Guid.NewGuid().ToString("N") & ".xml")
        ' The document sheet holds one String cell at row 1, column 1, and the Settings sheet
        ' starts empty, so every setting read from it falls back to its default.
        IO.File.WriteAllText(file, "<workbook active=""""><sheet name=""""><cell r=""1"" c=""1"" type=""String"">Invoice</cell></sheet>" &
                                   "<sheet name=""Settings""/></workbook>")
        Host.Run(Sub()
                     Dim book As Workbook = Host.Excel.Workbooks.Open(file)
                     Try
                         Dim key As String = WorkbookPathHelper.GetWorkbookFileName(book)
                         ' Opening the workbook must be enough to register it: the controller is
                         ' looked up under the key that WorkbookPathHelper builds from the book,
                         ' then handed to the body.
                         Assert.True(ExcelExportHelper.ReportConfigs.ContainsWorkbook(key))
                         body(book, ExcelExportHelper.ReportConfigs(key))
                     Finally
                         ' Close(False) discards the body's edits, and re-activating Host.Book
                         ' restores the active workbook that later tests expect.
                         book.Close(False)
                         Host.Book.Activate()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpenedWorkbookIsRegisteredWithItsDocumentSlotsAndTaskPane()
        WithInvoiceBook(Sub(book, config)
                            ' The invoice, quote and purchase-order slots find their sheet and track its rows.
                            For Each kind As Integer In {0, 8, 9}
                                Assert.Equal("", config.GetSlot(CShort(kind)).ResolvedSheet.Name)
                                ' A non-null Tracker shows the slot is following its sheet's rows,
                                ' not only naming it.
                                Assert.NotNull(config.GetSlot(CShort(kind)).Tracker)
                            Next
                            ' Its window got the task pane: the pane follows the ribbon toggle.
                            Dim ribbon As New MibetorRibbon()
                            ' Each ribbon test calls OnLoad with a FakeRibbonUi before any toggle
                            ' or query is sent to the ribbon.
                            ribbon.OnLoad(New FakeRibbonUi())
                            Dim pane As New FakeRibbonControl(AppModule.RemoteAddress)
                            ribbon.OnToggle(pane, True)
                            ' ActivePaneVisible is read from this workbook's controller, so the
                            ' assert shows the toggle reached the pane of this book's window.
                            Assert.True(config.ActivePaneVisible)
                            ribbon.OnToggle(pane, False)
                            ' GetPressed reads back the state the last OnToggle set, so the
                            ' control ends up unpressed.
                            Assert.False(ribbon.GetPressed(pane))
                        End Sub)
    End Sub

    <Fact>
    Public Sub RibbonEditModeUnprotectsAndProtectsTheDocumentSheets()
        WithInvoiceBook(Sub(book, config)
                            Dim ribbon As New MibetorRibbon()
                            ribbon.OnLoad(New FakeRibbonUi())
                            Dim edit As New FakeRibbonControl("manageSelectedSheet")
                            Dim sheet As Worksheet = config.GetSlot(0).ResolvedSheet
                            ' While an invoice workbook is active, the edit button is enabled.
                            Assert.True(ribbon.GetEnabled(edit))

                            ' Pressing edit mode unprotects the slot 0 sheet and turns gridlines
                            ' on in the active window.
                            ribbon.OnToggle(edit, True)
                            Assert.False(sheet.ProtectContents)
                            Assert.True(ribbon.GetPressed(edit))
                            Assert.True(CBool(Host.Excel.ActiveWindow.DisplayGridlines))

                            ' Releasing it reverses both steps: protection comes back and the
                            ' gridlines are hidden again.
                            ribbon.OnToggle(edit, False)
                            Assert.True(sheet.ProtectContents)
                            Assert.False(ribbon.GetPressed(edit))
                            Assert.False(CBool(Host.Excel.ActiveWindow.DisplayGridlines))

                            ' The pick-button toggle goes through the workbook's dispatcher.
                            Dim picks As New FakeRibbonControl("manageWorksheets")
                            ' The starting state is read first, so the check holds whichever way
                            ' the pick buttons start.
                            Dim before As Boolean = ribbon.GetPressed(picks)
                            ribbon.OnToggle(picks, Not before)
                            Assert.Equal(Not before, ribbon.GetPressed(picks))
                        End Sub)
    End Sub

    <Fact>
    Public Sub SheetButtonCommandRunsAfterTheMacroCallReturns()
        ' These are declared outside the lambdas so the second Host.Run can see what the first one
        ' captured.
        Dim file As String = Nothing
        Dim config As CaseInsensitiveMatchers = Nothing
        Dim before As Boolean
        Dim book As Workbook = Nothing
        Host.Run(Sub()
                     file = Path.Combine(AddInHost.Folder, "buttons.xml")
                     IO.File.WriteAllText(file, "<workbook><sheet name=""""/><sheet name=""Settings""/></workbook>")
                     book = Host.Excel.Workbooks.Open(file)
                     config = ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(book))
                     before = config.GetSlot(0).IsVisible
                     ' The command is only queued here, which is why the assert right after it
                     ' still sees the old visibility.
                     Functions.ExecImeCommand("msg://manageWorksheets")
                     ' Queued: nothing has run yet inside the macro call.
                     Assert.Equal(before, config.GetSlot(0).IsVisible)
                 End Sub)
        ' The check runs in a second Host.Run because the queued command runs only after the first
        ' macro call has returned.
        Host.Run(Sub()
                     Try
                         ' The single command flips slot 0's visibility: if it started True it
                         ' must now be False.
                         Assert.Equal(Not before, config.GetSlot(0).IsVisible)
                     Finally
                         book.Close(False)
                         Host.Book.Activate()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub WorkbookSettingsAreSavedWhereTheyAreReadAndShowTheDocumentSheet()
        WithInvoiceBook(Sub(book, config)
                            Dim settings As Worksheet = CType(book.Worksheets("Settings"), Worksheet)
                            ' Unset: the default, typed.
                            Assert.Equal(2L, config.LoadValue(AppConstants.SettingKey2.ClosingAction))
                            config.SaveValue(AppConstants.SettingKey2.StandardRowCount, "12")
                            ' LoadValue returns a Long for numeric settings, so a value saved as
                            ' text comes back typed.
                            Assert.Equal(12L, config.LoadValue(AppConstants.SettingKey2.InvoiceNumber))
                            ' A named cell wins over the setting's default cell.
                            book.Names.Add("ClosingAction", "=Settings!$D$1")
                            config.SaveValue(AppConstants.SettingKey2.ClosingAction, "1")
                            ' Reading D1 directly proves where the value was stored, apart from
                            ' what LoadValue returns.
                            Assert.Equal("1", CStr(settings.Range("D1").Value))
                            Assert.Equal(1L, config.LoadValue(AppConstants.SettingKey2.ClosingAction))
                            ' Passwords are kept encrypted and read back in clear.
                            config.SaveValue(AppConstants.SettingKey2.Password, "s3cret")
                            ' A setting's default cell is in column B, one row below its enum
                            ' value: a value of 3 would be B4. The stored text there must differ
                            ' from the clear text.
                            Assert.NotEqual("s3cret", CStr(settings.Range("B" & (CInt(AppConstants.SettingKey2.Password) + 1)).Value))
                            Assert.Equal("s3cret", config.LoadValue(AppConstants.SettingKey2.Password))

                            ' Settings is activated first, so the final assert shows that
                            ' ReleaseSheet itself moved activation to the document sheet.
                            settings.Activate()
                            config.ReleaseSheet(AppConstants.ExportKind.Invoice)
                            Assert.Equal("", CType(book.ActiveSheet, Worksheet).Name)
                        End Sub)
    End Sub

    <Fact>
    Public Sub StateStackRestoresEveryOptionItChanged()
        Host.Run(Sub()
                     ' PushState applies all the given options at once, and PopState puts back the
                     ' values they had before the push.
                     Dim stack As New ExcelStateStack(0)
                     stack.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.CopyObjectsWithCells, False),
                                     New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False))
                     Assert.False(Host.Excel.CopyObjectsWithCells)
                     stack.PopState()
                     ' These asserts expect both options to have been True before the push, since
                     ' that is what PopState must restore.
                     Assert.True(Host.Excel.CopyObjectsWithCells)
                     Assert.True(Host.Excel.ScreenUpdating)
                 End Sub)
    End Sub

End Class
