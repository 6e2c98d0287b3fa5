Option Compare Text

Imports NetOffice.ExcelApi

Partial Friend Class CaseInsensitiveMatchers

    ''' <summary>
    ''' Registers one open workbook: its settings table, its 12 document slots bound to their sheets,
    ''' the task panes of its windows, and the database its stored settings name. The workbook's own
    ''' events (close, save, print, window activation) are handled through the WithEvents field.
    ''' </summary>
    Friend Sub New(ByVal index As Integer, ByVal book As NetOffice.ExcelApi.Workbook)
        _taskPanes = New Generic.Dictionary(Of String, ExcelDna.Integration.CustomUI.CustomTaskPane)
        _excludedNames = New Microsoft.VisualBasic.Collection
        _linkItems = BuildLinkItems()

        For kind As Integer = 0 To _commandItems.Length - 1
            _commandItems(kind) = New ComInteropHelpers()
        Next

        TakeDocumentChange(index, book)
        OpenStoredStorage()

        Try
            RunCleanupSteps()
        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Binds this instance, and each document slot, to the given open workbook. The registration
    ''' key is the workbook's file name.
    ''' </summary>
    Private Sub TakeDocumentChange(ByVal index As Integer, ByVal book As NetOffice.ExcelApi.Workbook)
        _activeIndex = index
        Workbook = book
        _batchName = WorkbookPathHelper.GetWorkbookFileName(book)

        For kind As Integer = 0 To _commandItems.Length - 1
            _commandItems(kind).Run(_activeIndex, _batchName, kind, book, _excludedNames2(kind), _excludedSheetNames(kind), _commandNames(kind))
        Next
    End Sub

    ''' <summary>
    ''' Binds the slots again, so their trackers scan the sheets anew.
    ''' </summary>
    Friend Sub Reload()
        TakeDocumentChange(_activeIndex, _workbook)
        If EventSource IsNot Nothing Then
            For kind As Integer = 0 To _commandItems.Length - 1
                _commandItems(kind).LoadTagLookup(EventSource)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The per-workbook settings table, indexed by SettingKey2: each setting is the named cell
    ''' Title on the settings sheet, else the cell at Key (column B, one row per setting). Tag is
    ''' the default and Flags the VariantType the value is read as.
    ''' </summary>
    Private Shared Function BuildLinkItems() As EntryRecord()
        Dim keys As Array = [Enum].GetValues(GetType(AppConstants.SettingKey2))
        Dim last As Integer = 0
        Dim items() As EntryRecord

        For Each key As AppConstants.SettingKey2 In keys
            If CInt(key) > last Then last = CInt(key)
        Next
        ReDim items(last)

        For Each key As AppConstants.SettingKey2 In keys
            With items(CInt(key))
                .Title = [Enum].GetName(GetType(AppConstants.SettingKey2), key)
                .Key = "B" & CStr(CInt(key) + 1)
                Select Case key
                    Case AppConstants.SettingKey2.AllowZeroLineTotal, AppConstants.SettingKey2.ClearWorksheet,
                         AppConstants.SettingKey2.CustomDateFormat, AppConstants.SettingKey2.CustomRowCount,
                         AppConstants.SettingKey2.RemoveInvoiceRowCol, AppConstants.SettingKey2.ExtractProtect,
                         AppConstants.SettingKey2.DatabaseMode, AppConstants.SettingKey2.DateStamp,
                         AppConstants.SettingKey2.DisallowNegativeStock, AppConstants.SettingKey2.ExtendedRowCount,
                         AppConstants.SettingKey2.IncludeTime, AppConstants.SettingKey2.InvoiceNumber,
                         AppConstants.SettingKey2.PreventNegative, AppConstants.SettingKey2.PromptPayment,
                         AppConstants.SettingKey2.PurchaseOrderNumber, AppConstants.SettingKey2.QuoteNumber,
                         AppConstants.SettingKey2.StandardRowCount, AppConstants.SettingKey2.Storage,
                         AppConstants.SettingKey2._9y, AppConstants.SettingKey2._FD
                        .Flags = VariantType.Integer
                        .Tag = 0
                    Case AppConstants.SettingKey2.ClosingAction
                        ' Anything but discard (0) or save (1) prompts.
                        .Flags = VariantType.Integer
                        .Tag = 2
                    Case Else
                        .Flags = VariantType.String
                        .Tag = ""
                End Select
            End With
        Next

        Return items
    End Function

    ''' <summary>
    ''' Writes a setting where LoadValue reads it: the named cell, else the cell at the entry's
    ''' address on the settings sheet. Password and ApiKey are stored encrypted. A cell that
    ''' already holds the value is left untouched.
    ''' </summary>
    Friend Sub SaveValue(ByVal key As AppConstants.SettingKey2, ByVal value As String)
        Dim entry As EntryRecord = _linkItems(key)
        Dim sheet As Worksheet = CType(_workbook.Worksheets(ExcelExportHelper.SheetName), Worksheet)
        Dim range As Range = Nothing
        Dim text As String = value

        If entry.Title <> "" Then
            Try
                range = sheet.Range("" & entry.Title)
            Catch ex As Exception
            End Try
        End If
        If range Is Nothing Then
            range = sheet.Range(entry.Key)
        End If

        If key = AppConstants.SettingKey2.Password OrElse key = AppConstants.SettingKey2.ApiKey Then
            If text <> "" Then
                ' placeholder key codes, the same as LoadValue's
                Dim encryptor As New Decryptor(Codec.FromCharCodes(New Object() {0, 0, 0, 0, 0, 0, 0, 0, 0}))
                text = encryptor.Encrypt(text)
            End If
        ElseIf StrComp(CStr(range.Value), text, CompareMethod.Binary) = 0 Then
            Exit Sub
        End If

        range.Value = text
    End Sub

    ''' <summary>
    ''' Opens the data layer of this workbook: a new ColumnMetadataImporter connected with
    ''' OpenConnection, and the layout store that goes with it. The slots are bound to the new
    ''' importer, and with saveSettings the connection is stored in the workbook's settings
    ''' (ExportJob). An earlier importer is released first.
    ''' </summary>
    Friend Sub ConfigureStorage(ByVal mode As AppConstants.StorageMode, ByVal path As String, ByVal server As String, ByVal authentication As String, ByVal userName As String, ByVal password As String, ByVal remember As Boolean, ByVal saveSettings As Boolean)
        Dim importer As New ColumnMetadataImporter(_activeIndex, _batchName)
        Dim job As ExportJob

        If EventSource IsNot Nothing Then
            Try
                EventSource.ReleaseResources()
            Catch ex As Exception
            End Try
            EventSource = Nothing
            _config = Nothing
        End If

        importer.OpenConnection(mode, path, server, authentication, userName, password)
        EventSource = importer
        _config = New XmlTableStore(_activeIndex, _batchName, importer)

        job = New ExportJob(Nothing)
        job.Stage = mode
        job.FilePath = path
        job.Title = server
        job.Author = authentication
        job.Notes = userName
        job.Description = password
        job.IsSaved = remember
        job.ShouldSkip = saveSettings
        job.Context = Me
        job.Execute()
    End Sub

    ''' <summary>
    ''' The database chosen by the workbook's stored settings (mode, path or catalog, server and
    ''' login) is opened at start. A workbook that names no database (or has no settings sheet)
    ''' stays without data layer; a relative file path is taken from the workbook's folder.
    ''' </summary>
    Private Sub OpenStoredStorage()
        Dim path As String
        Dim mode As AppConstants.StorageMode

        Try
            path = CStr(LoadValue(AppConstants.SettingKey2._qCA))
        Catch ex As Exception
            Exit Sub
        End Try
        If path = "" Then Exit Sub

        Try
            mode = CType(CInt(LoadValue(AppConstants.SettingKey2._FD)), AppConstants.StorageMode)
            If mode = AppConstants.StorageMode._mCA AndAlso Not IO.Path.IsPathRooted(path) AndAlso _workbook.Path <> "" Then
                path = _workbook.Path & IO.Path.DirectorySeparatorChar & path
            End If
            ConfigureStorage(mode, path, CStr(LoadValue(AppConstants.SettingKey2._cL)), CStr(LoadValue(AppConstants.SettingKey2._qM)),
                             CStr(LoadValue(AppConstants.SettingKey2._cY)), CStr(LoadValue(AppConstants.SettingKey2._taA)),
                             CStr(LoadValue(AppConstants.SettingKey2._u3)) = CStr(True), False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The workbook's dispatcher: runs the command of a ribbon control, a task-pane item, a pick
    ''' button or a sheet button (ExecImeCommand, "msg://" commands). Commands it does not know are
    ''' ignored.
    ''' </summary>
    Public Sub ExportSheet(ByVal command As String, ByVal wParam As Integer, ByVal lParam As Integer)
        If StrComp(Left(command, 6), "msg://", CompareMethod.Text) = 0 Then
            command = Mid(command, 7)
        End If

        Select Case command
            Case "manageWorksheets"
                ' The pick buttons on the invoice sheet; the ribbon reads GetSlot(0).IsVisible back.
                GetSlot(0).IsVisible = Not GetSlot(0).IsVisible
            Case "manageSelectedSheet"
                Me(False) = Not Me(False)
        End Select

        If AppModule.RibbonUi IsNot Nothing Then AppModule.RibbonUi.Invalidate()
    End Sub

    ''' <summary>
    ''' First upgrade stage of an old workbook: old names and sheet ranges.
    ''' </summary>
    Private Sub PrepareWorkbook()
        RefreshSheetRanges()
        SaveNamedValue()
    End Sub

    ''' <summary>
    ''' Second stage: ActiveX labels become shapes, stale shapes are cleaned, and button macros
    ''' become hyperlinks.
    ''' </summary>
    Private Sub UpdateWorkbook()
        ConvertOleLabels()
        CleanupShapes()
        ConvertShapesToHyperlinks()
        AssignShapeMacros()
    End Sub

    ''' <summary>
    ''' Default settings written once by EnsureSetup.
    ''' </summary>
    Private Sub InitializeDefaults()
        InitializePeriodSettings()
    End Sub

    ''' <summary>
    ''' Last stage: program shapes fitted to their cells on each document sheet, then the defined
    ''' names of the invoice sheet.
    ''' </summary>
    Private Sub FinishWorkbook()
        For kind As Integer = 0 To _commandItems.Length - 1
            If _commandItems(kind).ResolvedSheet IsNot Nothing Then
                TryAlignShapes(_commandItems(kind).ResolvedSheet)
            End If
        Next
        ConfirmAndSaveWorkbook()
    End Sub

    ''' <summary>
    ''' Brings the workbook's external data up to date before a query sheet is integrated.
    ''' </summary>
    Private Sub RefreshData()
        _workbook.RefreshAll()
    End Sub

End Class
