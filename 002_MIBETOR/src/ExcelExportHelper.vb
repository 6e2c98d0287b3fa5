Option Compare Text

Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports NetOffice.ExcelApi

''' <summary>
''' The add-in's shared state: the Excel application, the registered workbooks, the application
''' state stack and the start-up flags, plus the helpers the forms share.
''' </summary>
Module ExcelExportHelper

    ''' <summary>
    ''' The Excel application (set by the add-in's AutoOpen).
    ''' </summary>
    Friend ExcelApplication As NetOffice.ExcelApi.Application

    ''' <summary>
    ''' One controller per registered workbook; Nothing until the add-in has started.
    ''' </summary>
    Friend ReportConfigs As WorkbookConfigs

    ''' <summary>
    ''' The stack of Excel application states (PushState / PopState).
    ''' </summary>
    Friend ApplicationStates As ExcelStateStack

    ''' <summary>
    ''' True while the add-in is loaded; InitializeWorkbookState runs only then.
    ''' </summary>
    Friend IsExporting As Boolean

    ''' <summary>
    ''' True once InitializeWorkbookState has run; the worksheet functions wait for it.
    ''' </summary>
    Friend IsInitialized As Boolean

    ''' <summary>
    ''' Key of the workbook whose task pane was built last (CaseInsensitiveMatchers.EnsureTaskPane).
    ''' </summary>
    Friend EmptyString As String = ""

    ''' <summary>
    ''' Ribbon control ids that are shown only outside edit mode (RibbonCallbacks.IsCheckedFor).
    ''' </summary>
    Friend ColumnHeaders As String() = New String() {}

    ''' <summary>
    ''' Names of the database tables of a workbook (InitPhase.LoadResources fills it).
    ''' </summary>
    Friend MessageTexts As String() = New String() {}

    ''' <summary>
    ''' Status captions the code hides: no text is given.
    ''' </summary>
    Friend AlertLabels As String() = New String() {"", ""}
    Friend SummaryLabels As String() = New String() {"", "", ""}

    ''' <summary>
    ''' The formats a document can be mailed in (ReportExporter tests for "IMAGE" and "EXCEL").
    ''' </summary>
    Friend SupportedFormats As Object() = New Object() {"PDF", "EXCEL", "IMAGE"}

    ''' <summary>
    ''' The mail body templates under AppModule.RetryLabel: invoice, quote, purchase order, aging
    ''' report and statement. CheckEnvironment writes the missing ones.
    ''' </summary>
    Friend Const ErrorLabel As String = "InvoiceMail.txt"
    Friend Const NullPlaceholder As String = "QuoteMail.txt"
    Friend Const DefaultSheetTitle As String = "PurchaseOrderMail.txt"
    Friend Const DateFormatPattern As String = "AgingMail.txt"
    Friend Const ExportFolder As String = "StatementMail.txt"

    ''' <summary>
    ''' The hidden sheet of a workbook that holds its settings (CaseInsensitiveMatchers.LoadValue).
    ''' </summary>
    Friend SheetName As String = "Settings"

    ''' <summary>
    ''' Texts the code hides (shape-name prefix, filter fragments, a column value): no text is given.
    ''' </summary>
    Friend ProgramTitle As String = ""
    Friend WorksheetPrefix As String = ""
    Friend FileNamePattern As String = ""
    Friend FileExtension As String = ""

    ''' <summary>
    ''' The code's hidden strings by number. No text is decoded: each number gives a distinct
    ''' placeholder key, because the callers use them as keys of collections.
    ''' </summary>
    Friend Function _gz(ByVal n As Integer) As String
        Return "_gz" & CStr(n)
    End Function

    ''' <summary>
    ''' True when Excel has an active workbook to work on.
    ''' </summary>
    Friend Function ReleaseWorkbook() As Boolean
        If ExcelApplication Is Nothing Then Return False
        If ExcelApplication.Workbooks.Count = 0 Then Return False
        Return ExcelApplication.ActiveWorkbook IsNot Nothing
    End Function

    Friend Function OpenActiveWorkbook() As Workbook
        Return ExcelApplication.ActiveWorkbook
    End Function

    ''' <summary>
    ''' The sheet's print area, or Nothing when the sheet has none.
    ''' </summary>
    Friend Function GetPrintArea(ByVal sheet As Worksheet) As Range
        Dim address As String = CStr(sheet.PageSetup.PrintArea)
        If address Is Nothing OrElse address = "" Then Return Nothing
        Return sheet.Range(address)
    End Function

    ''' <summary>
    ''' Shows the help topic in the help file (AppModule.BinPath); without a help file the topic
    ''' text is shown.
    ''' </summary>
    Friend Sub ReportError(ByVal id As Integer, ByVal topic As String)
        Try
            If AppModule.BinPath <> "" AndAlso File.Exists(AppModule.BinPath) Then
                Help.ShowHelp(AppModule.MainForm, AppModule.BinPath, HelpNavigator.KeywordIndex, topic)
            Else
                AppModule.ShowMessage(topic, MsgBoxStyle.Information, AppModule.DefaultCaption)
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(id, ex, topic, False)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the data folder (AppModule.RetryLabel) and writes every missing mail template with its
    ''' default text. Existing templates are kept.
    ''' </summary>
    Friend Sub CheckEnvironment()
        Dim names As String() = New String() {ErrorLabel, NullPlaceholder, DefaultSheetTitle, DateFormatPattern, ExportFolder}
        Dim texts As String() = New String() {Resources2.TextResource03, Resources2.TextResource06, Resources2.TextResource05, Resources2.TextResource04, Resources2.TextResource07}

        If Not Directory.Exists(AppModule.RetryLabel) Then
            Directory.CreateDirectory(AppModule.RetryLabel)
        End If
        For i As Integer = 0 To names.Length - 1
            If Not File.Exists(AppModule.RetryLabel & names(i)) Then
                File.WriteAllText(AppModule.RetryLabel & names(i), If(texts(i), ""))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A value as an SQL literal: kind 0 text, 1 date (withTime keeps the time), 2 number. Dates
    ''' are written for SQL Server when serverSyntax is True, otherwise for Access.
    ''' </summary>
    Friend Function FormatCellValue(ByVal value As Object, ByVal kind As Integer, ByVal serverSyntax As Boolean, ByVal withTime As Boolean) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "NULL"
        Select Case kind
            Case 1
                Dim day As Date = CDate(value)
                Dim pattern As String = If(withTime, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd")
                If serverSyntax Then
                    Return "'" & day.ToString(pattern, CultureInfo.InvariantCulture) & "'"
                End If
                Return "#" & day.ToString(pattern, CultureInfo.InvariantCulture) & "#"
            Case 2
                Return CDec(value).ToString(CultureInfo.InvariantCulture)
            Case Else
                Return "'" & Replace(CStr(value), "'", "''") & "'"
        End Select
    End Function

    Friend Function FormatDecimal(ByVal value As Decimal) As String
        Return FormatNumber(value, 2)
    End Function

    ''' <summary>
    ''' Adds a toolbar button whose Tag and Name are the action number (the windows run the action
    ''' from the Tag) and returns it, so a caller can give it its own caption.
    ''' </summary>
    Friend Function AddToolbarButton(ByVal strip As ToolStrip, ByVal action As Integer) As ToolStripButton
        Dim button As New ToolStripButton(ToolbarCaption(action, TypeOf strip.FindForm() Is DataGridForm))
        button.Tag = action
        button.Name = CStr(action)
        button.DisplayStyle = ToolStripItemDisplayStyle.Text
        strip.Items.Add(button)
        Return button
    End Function

    ''' <summary>
    ''' The caption of a list-window action (DataGridForm's toolbar handler) or of a record-window
    ''' stage (AppConstants.ActionKind).
    ''' </summary>
    Private Function ToolbarCaption(ByVal action As Integer, ByVal isList As Boolean) As String
        If isList Then
            Select Case action
                Case 1 : Return "Refresh"
                Case 2 : Return "Export"
                Case 5 : Return "Columns"
                Case 8 : Return "Help"
                Case 10 : Return "Colors"
                Case 11 : Return "Sort"
                Case 12 : Return "Copy"
            End Select
        Else
            Select Case action
                Case AppConstants.ActionKind.Save, AppConstants.ActionKind.cEnum_SaveWindow : Return "Save"
                Case AppConstants.ActionKind.Apply, AppConstants.ActionKind.cEnum_BillWindow : Return "Apply"
                Case AppConstants.ActionKind.Delete, AppConstants.ActionKind.cEnum_DeleteWindow : Return "Delete"
                Case AppConstants.ActionKind.Cancel, AppConstants.ActionKind.cEnum_CancelWindow : Return "Cancel"
            End Select
        End If
        Return CStr(action)
    End Function

    ''' <summary>
    ''' Binds the list grid to its source and puts back the window and column layout that SaveGridLayout saved
    ''' for the table and sort key.
    ''' </summary>
    Friend Sub BindGridData(ByVal id As Integer, ByVal key As String, ByVal table As String, ByVal sortKey As String, ByVal source As BindingSource, ByVal grid As DataGridView)
        If grid.DataSource IsNot source Then
            grid.DataSource = source
        End If
        Dim layout As String = GetSetting(AppModule.DefaultCaption, LayoutSection, table & sortKey, "")
        If layout = "" Then Return
        Try
            Dim parts As String() = Split(layout, "|")
            Dim bounds As String() = Split(parts(0), ",")
            Dim form As Form = grid.FindForm()
            If form IsNot Nothing AndAlso bounds.Length = 4 Then
                form.StartPosition = FormStartPosition.Manual
                form.Bounds = New Rectangle(CInt(bounds(0)), CInt(bounds(1)), CInt(bounds(2)), CInt(bounds(3)))
            End If
            For i As Integer = 1 To parts.Length - 1
                Dim fields As String() = Split(parts(i), ",")
                If fields.Length = 4 AndAlso grid.Columns.Contains(fields(0)) Then
                    With grid.Columns(fields(0))
                        .Width = CInt(fields(1))
                        .DisplayIndex = Math.Min(CInt(fields(2)), grid.Columns.Count - 1)
                        .Visible = CBool(fields(3))
                    End With
                End If
            Next
        Catch ex As Exception
            AppModule.FormatErrorMessage(id, ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window bounds and the grid's column widths, order and visibility for the table and
    ''' sort key (BindGridData reads them back).
    ''' </summary>
    Friend Sub SaveGridLayout(ByVal id As Integer, ByVal key As String, ByVal table As String, ByVal sortKey As String, ByVal grid As DataGridView, ByVal form As Form)
        Dim bounds As Rectangle = If(form.WindowState = FormWindowState.Normal, form.Bounds, form.RestoreBounds)
        Dim layout As New StringBuilder()
        layout.Append(bounds.X & "," & bounds.Y & "," & bounds.Width & "," & bounds.Height)
        For Each column As DataGridViewColumn In grid.Columns
            layout.Append("|" & column.Name & "," & column.Width & "," & column.DisplayIndex & "," & column.Visible)
        Next
        SaveSetting(AppModule.DefaultCaption, LayoutSection, table & sortKey, layout.ToString())
    End Sub

    Private Const LayoutSection As String = "Layout"

    ''' <summary>
    ''' The file name with the extension; when that file exists, " (1)", " (2)" … is put before the
    ''' extension until the name is free.
    ''' </summary>
    Friend Function BuildUniqueFileName(ByVal path As String, ByVal extension As String) As String
        Dim result As String = path & extension
        Dim index As Integer = 1
        Do While File.Exists(result)
            result = path & " (" & index & ")" & extension
            index += 1
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Closes the add-in's open list windows of the workbook, and with closeEditors also its open
    ''' record windows, so that nothing shows data from before a change.
    ''' </summary>
    Friend Sub CloseOpenWindows(ByVal id As Integer, ByVal key As String, ByVal closeEditors As Boolean)
        Dim forms As New List(Of Form)
        For Each form As Form In System.Windows.Forms.Application.OpenForms
            If TypeOf form Is DataGridForm Then
                If StrComp(CType(form, DataGridForm).TableName, key, CompareMethod.Text) = 0 Then forms.Add(form)
            ElseIf closeEditors AndAlso TypeOf form Is DataEditForm Then
                If StrComp(CType(form, DataEditForm).TableName, key, CompareMethod.Text) = 0 Then forms.Add(form)
            End If
        Next
        For Each form As Form In forms
            Try
                form.Close()
            Catch ex As Exception
                AppModule.FormatErrorMessage(id, ex, "", False)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' True when the table has the column in the connected database.
    ''' </summary>
    Friend Function ColumnExists(ByVal connection As OleDb.OleDbConnection, ByVal table As String, ByVal column As String) As Boolean
        Dim wasOpen As Boolean = (connection.State And ConnectionState.Open) = ConnectionState.Open
        Try
            If Not wasOpen Then connection.Open()
            Using command As New OleDb.OleDbCommand("SELECT [" & column & "] FROM [" & table & "] WHERE 1 = 0", connection)
                command.ExecuteReader().Close()
            End Using
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not wasOpen Then connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' True when Excel takes commands from the add-in. With force, Excel is made interactive
    ''' first; without quiet, a failure is reported.
    ''' </summary>
    Friend Function EnsureExcelInteractive(ByVal id As Integer, ByVal force As Boolean, ByVal quiet As Boolean) As Boolean
        Try
            If force AndAlso Not ExcelApplication.Interactive Then
                ExcelApplication.Interactive = True
            End If
            Return ExcelApplication.Interactive
        Catch ex As Exception
            If Not quiet Then AppModule.FormatErrorMessage(id, ex, "", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies every table of the workbook's database (MessageTexts) to a sheet of a new workbook.
    ''' </summary>
    Friend Sub ExportToWorkbook(ByVal id As Integer, ByVal key As String)
        Dim importer As ColumnMetadataImporter = ReportConfigs(key).Options
        Dim book As Workbook
        Dim sheet As Worksheet
        Dim view As DataView
        Dim first As Boolean = True

        Try
            ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False))
            book = ExcelApplication.Workbooks.Add()
            For Each tableName As String In MessageTexts
                view = importer.QueryView(tableName, "", "", True, False)
                If view Is Nothing Then Continue For
                If first Then
                    sheet = CType(book.Worksheets(1), Worksheet)
                    first = False
                Else
                    sheet = CType(book.Worksheets.Add(After:=book.Worksheets(book.Worksheets.Count)), Worksheet)
                End If
                sheet.Name = Left(tableName, 31)
                For c As Integer = 0 To view.Table.Columns.Count - 1
                    sheet.Cells(1, c + 1).Value = view.Table.Columns(c).ColumnName
                Next
                For r As Integer = 0 To view.Count - 1
                    For c As Integer = 0 To view.Table.Columns.Count - 1
                        sheet.Cells(r + 2, c + 1).Value = view(r)(c)
                    Next
                Next
            Next
        Catch ex As Exception
            AppModule.FormatErrorMessage(id, ex, "", False)
        Finally
            ApplicationStates.PopState()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's visible columns and rows to a CSV file the user picks.
    ''' </summary>
    Friend Sub ExportViewToFile(ByVal id As Integer, ByVal grid As DataGridView, ByVal view As DataView)
        Dim columns As New List(Of DataGridViewColumn)
        For Each column As DataGridViewColumn In grid.Columns
            If column.Visible AndAlso column.DataPropertyName <> "" Then columns.Add(column)
        Next
        columns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))

        Using dialog As New SaveFileDialog()
            dialog.Filter = "CSV (*.csv)|*.csv"
            dialog.FileName = view.Table.TableName & ".csv"
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            Dim text As New StringBuilder()
            text.AppendLine(String.Join(",", columns.Select(Function(c) CsvField(c.HeaderText))))
            For Each row As DataRowView In view
                text.AppendLine(String.Join(",", columns.Select(Function(c) CsvField(row(c.DataPropertyName)))))
            Next
            File.WriteAllText(dialog.FileName, text.ToString(), Encoding.UTF8)
        End Using
    End Sub

    Private Function CsvField(ByVal value As Object) As String
        Dim text As String = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
        Return """" & Replace(text, """", """""") & """"
    End Function

    ''' <summary>
    ''' The range moved by the offsets; a non-zero rows or columns count also resizes it.
    ''' </summary>
    Friend Function OffsetRange(ByVal cell As Range, ByVal rowOffset As Integer, ByVal columnOffset As Integer, ByVal rows As Integer, ByVal columns As Integer) As Range
        Dim result As Range = cell.Offset(rowOffset, columnOffset)
        If rows <> 0 OrElse columns <> 0 Then
            result = result.Resize(If(rows <> 0, rows, result.Rows.Count), If(columns <> 0, columns, result.Columns.Count))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Refreshes the open list windows after a record was saved: reload rebinds them and puts their
    ''' layout back, otherwise they are only repainted.
    ''' </summary>
    Friend Sub RefreshListWindows(ByVal reload As Boolean)
        For Each form As Form In System.Windows.Forms.Application.OpenForms
            If TypeOf form Is DataGridForm Then
                If reload Then
                    CType(form, DataGridForm).LoadData()
                Else
                    form.Refresh()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' True when a printer of that name is installed.
    ''' </summary>
    Friend Function IsPrinterInstalled(ByVal printer As String) As Boolean
        For Each name As String In PrinterSettings.InstalledPrinters
            If StrComp(name, printer, CompareMethod.Text) = 0 Then Return True
        Next
        Return False
    End Function

End Module

''' <summary>
''' The registered workbooks: one CaseInsensitiveMatchers per workbook, keyed by
''' WorkbookPathHelper.GetWorkbookFileName(workbook).
''' </summary>
Friend Class WorkbookConfigs
    Private ReadOnly _items As New Dictionary(Of String, CaseInsensitiveMatchers)(StringComparer.OrdinalIgnoreCase)

    Default Friend ReadOnly Property Item(ByVal key As String) As CaseInsensitiveMatchers
        Get
            Return _items(key)
        End Get
    End Property

    Friend Function ContainsWorkbook(ByVal key As String) As Boolean
        Return key IsNot Nothing AndAlso _items.ContainsKey(key)
    End Function

    Friend Function ContainsKey(ByVal key As String) As Boolean
        Return ContainsWorkbook(key)
    End Function

    ''' <summary>
    ''' Creates the controller of the open workbook with that key. A key already registered, or one
    ''' no open workbook has, is left alone.
    ''' </summary>
    Friend Sub Register(ByVal key As String)
        If ContainsWorkbook(key) Then Return
        For Each book As Workbook In ExcelExportHelper.ExcelApplication.Workbooks
            If StrComp(WorkbookPathHelper.GetWorkbookFileName(book), key, CompareMethod.Text) = 0 Then
                _items.Add(key, New CaseInsensitiveMatchers(_items.Count, book))
                Return
            End If
        Next
    End Sub
End Class
