Option Compare Text

Imports NetOffice.ExcelApi

Partial Friend Class ComInteropHelpers

    ''' <summary>
    ''' The message shown when the sheet's document number is empty or has no record.
    ''' </summary>
    Private ReadOnly _tr As New ApplicationException("")

    ''' <summary>
    ''' Binds the slot to its sheet in the workbook: the primary sheet name is tried first, then the
    ''' fallback name. Document kinds (invoice, quote, purchase order, data) are bound with a row
    ''' tracker, watch their cells, and show pick buttons as the stored setting says. A slot whose
    ''' sheet is missing stays empty (ResolvedSheet is Nothing).
    ''' </summary>
    Friend Sub Run(ByVal session As Integer, ByVal cacheKey As String, ByVal kind As Integer, ByVal book As Workbook, ByVal primarySheet As String, ByVal fallbackSheet As String, ByVal commandName As String)
        ReleaseResources()
        _isBound = False

        SessionId = session
        _cacheKey = cacheKey
        _exportMode = CType(kind, AppConstants.ExportKind)
        _primarySheetName = primarySheet
        _fallbackSheetName = fallbackSheet
        Separator = commandName

        Try
            _worksheet = CType(book.Worksheets(_primarySheetName), Worksheet)
        Catch ex As Exception
            _worksheet = Nothing
        End Try
        If _worksheet Is Nothing Then
            Try
                _worksheet = CType(book.Worksheets(_fallbackSheetName), Worksheet)
            Catch ex As Exception
                _worksheet = Nothing
            End Try
        End If
        If _worksheet Is Nothing Then Exit Sub

        Select Case _exportMode
            Case AppConstants.ExportKind.Invoice, AppConstants.ExportKind.Quote, AppConstants.ExportKind.PurchaseOrder, AppConstants.ExportKind.Data
                _columnSet = New SheetRowScanner(SessionId, _cacheKey, kind, ErrorTitle, _worksheet, _worksheet.Name, Separator, TableName, ColumnName)
                _isBound = True
                WatchedSheet = _worksheet
                IsVisible = Not CBool(AppModule.ActiveConfig(AppConstants.SettingKey.HideSecondarySheet))
        End Select
    End Sub

    ''' <summary>
    ''' Hides the slot's pick button, so it does not stay over a sheet that is being left.
    ''' </summary>
    Friend Sub Reset()
        If TagInfo IsNot Nothing Then
            TagInfo.ClearTag()
        End If
    End Sub

    ''' <summary>
    ''' True while the sheet is open for editing (unprotected): a document is then neither exported
    ''' nor left by closing the workbook.
    ''' </summary>
    Friend Function IsExportLocked() As Boolean
        If ResolvedSheet Is Nothing Then Return False
        Return Not ResolvedSheet.ProtectContents
    End Function

    ''' <summary>
    ''' The address the document is sent to: the recipient cell of the sheet.
    ''' </summary>
    Private Function GetTargetPath() As String
        Return Trim(CStr(Me("宛先")))
    End Function

    ''' <summary>
    ''' The sheet to export. A new book gets a copy of the sheet alone; clearData turns the copy's
    ''' formulas into their values, and without keepLayout the copy loses its shapes (buttons,
    ''' pictures). Without a new book the slot's own sheet is used as it is.
    ''' </summary>
    Friend Function PrepareWorksheet(ByVal newBook As Boolean, ByVal clearData As Boolean, ByVal keepLayout As Boolean) As Worksheet
        Dim sheet As Worksheet = ResolvedSheet

        If Not newBook Then Return sheet

        ' Copy without a position puts the copy into a new workbook and makes it the active sheet.
        sheet.Copy()
        sheet = CType(ExcelExportHelper.ExcelApplication.ActiveSheet, Worksheet)

        If clearData Then
            sheet.UsedRange.Value = sheet.UsedRange.Value
        End If

        If Not keepLayout Then
            For index As Integer = sheet.Shapes.Count To 1 Step -1
                sheet.Shapes.Item(index).Delete()
            Next
        End If

        Return sheet
    End Function

    ''' <summary>
    ''' Writes a document record onto the sheet: every column of the record into the cell named
    ''' after it, and the rows of the view into the line columns the tracker found. Returns False
    ''' when the slot has no sheet.
    ''' </summary>
    Friend Function WriteRecordToSheet(ByVal row As TypedDataRow, ByVal view As DataView) As Boolean
        Dim lineCount As Integer
        Dim values() As Object

        If ResolvedSheet Is Nothing Then Return False

        ExcelExportHelper.ApplicationStates.PushState({
            New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
            New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False)})
        Try
            TransferRecordCells(row, False, 0)

            If view IsNot Nothing AndAlso _isBound Then
                lineCount = Tracker.MatchCount
                If lineCount > 0 Then
                    For Each entry As KeyValuePair(Of String, AppModule.RangeRecord) In Tracker.SecondaryEntries
                        Dim item As AppModule.RangeRecord = entry.Value
                        If Not item.IsEnabled AndAlso view.Table.Columns.Contains(item.Caption) Then
                            ' Lines beyond the view are emptied.
                            ReDim values(lineCount - 1)
                            For index As Integer = 0 To lineCount - 1
                                If index < view.Count Then
                                    values(index) = view(index)(item.Caption)
                                Else
                                    values(index) = ""
                                End If
                            Next
                            WriteRange(_worksheet, item.Caption, item.Range, lineCount, values, False)
                        End If
                    Next
                End If
            End If
        Finally
            ExcelExportHelper.ApplicationStates.PopState()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Puts a looked-up record (a product, a customer) into line lineIndex of the sheet, or into
    ''' the header cells when lineIndex is 0.
    ''' </summary>
    Friend Sub WriteRecordToLine(ByVal row As TypedDataRow, ByVal lineIndex As Short)
        TransferRecordCells(row, False, lineIndex)
    End Sub

    ''' <summary>
    ''' Copies between a record and the sheet, column by column, for the columns that have a named
    ''' cell (the cell of line lineIndex when it is above 0). toRow reads the sheet into the record;
    ''' otherwise the record is written onto the sheet. Key columns are never read back.
    ''' </summary>
    Private Sub TransferRecordCells(ByVal row As TypedDataRow, ByVal toRow As Boolean, ByVal lineIndex As Integer)
        Dim name As String

        For Each column As DataColumn In row.Table.Columns
            name = column.ColumnName
            If lineIndex > 0 Then name = name & CStr(lineIndex)

            If HasDefinedName(name) Then
                If Not toRow Then
                    Me(name) = row(column.ColumnName)
                ElseIf Not column.ReadOnly AndAlso Array.IndexOf(row.Table.PrimaryKey, column) = -1 Then
                    row(column.ColumnName) = Me(name)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the text of a named cell at its first line break: the first line and the rest.
    ''' </summary>
    Private Sub SplitCellText(ByVal name As String, ByRef first As String, ByRef second As String)
        Dim text As String = Trim(CStr(Me(name)))
        Dim position As Integer = InStr(text, vbLf)

        If position = 0 Then
            first = text
            second = ""
        Else
            first = Trim(Left(text, position - 1)).TrimEnd(ChrW(13))
            second = Trim(Mid(text, position + 1))
        End If
    End Sub

    ''' <summary>
    ''' Renders a report into the slot's sheet: the rows of the slot's table that the filter keeps
    ''' go into the line columns (as WriteRecordToSheet writes document lines). Returns False when no row is left;
    ''' a single report shows its sheet when rows were written.
    ''' </summary>
    Friend Function RenderReport(ByVal filter As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal customerId As String, ByVal detailState As Short, ByVal singleRow As Boolean, ByVal optionState As Short) As Boolean
        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options
        Dim view As DataView

        If importer Is Nothing OrElse ResolvedSheet Is Nothing Then Return False

        view = importer.QueryView(TableName, filter, "", True, False)
        If view.Count = 0 Then Return False

        WriteRecordToSheet(CType(view(0).Row, TypedDataRow), view)
        If singleRow Then
            ExcelExportHelper.ReportConfigs(_cacheKey).ReleaseSheet(CShort(_exportMode))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clean-up after an export run: the copy marquee and the pick button are cleared.
    ''' </summary>
    Friend Sub CleanUpAfterExport()
        ExcelExportHelper.ExcelApplication.CutCopyMode = 0
        Reset()
    End Sub

    ''' <summary>
    ''' True when the template has its own cell for the ZIP code.
    ''' </summary>
    Friend ReadOnly Property HasZipCodeCell As Boolean
        Get
            Return HasDefinedName("")
        End Get
    End Property

    ''' <summary>
    ''' Reads the tax settings of the template from its named cells: the tax type (0 none, 1 one
    ''' tax, 2 two taxes), the names and rates (fractions) of both taxes, whether the second tax is
    ''' applied on the first and whether shipping is taxed. A cell that is missing leaves its value.
    ''' </summary>
    Friend Sub ReadTaxSettings(ByRef taxType As Short, ByRef name1 As String, ByRef rate1 As Decimal, ByRef name2 As String, ByRef rate2 As Decimal, ByRef tax2On1 As Boolean, ByRef taxShipping As Boolean)
        If HasDefinedName("") Then taxType = CShort(Val(Me("")))
        If HasDefinedName("") Then name1 = CStr(Me(""))
        If HasDefinedName("") Then rate1 = CDec(Val(Me("")))
        If HasDefinedName("") Then name2 = CStr(Me(""))
        If HasDefinedName("") Then rate2 = CDec(Val(Me("")))
        If HasDefinedName("") Then tax2On1 = CBool(Val(Me("")))
        If HasDefinedName("") Then taxShipping = CBool(Val(Me("")))
    End Sub

    ''' <summary>
    ''' Recalculates the document: the given record is written onto the sheet first (none: the sheet
    ''' as it is), then, when asked, Excel recalculates.
    ''' </summary>
    Friend Sub Recalculate(ByVal row As Object, ByVal calculate As Boolean, ByVal reserved As Boolean)
        If row IsNot Nothing Then WriteRecordToSheet(CType(row, TypedDataRow), Nothing)
        If calculate Then ExcelExportHelper.ExcelApplication.Calculate()
    End Sub

    ''' <summary>
    ''' Prints the document as the print options say: Excel's print preview when the dialog option
    ''' is on, otherwise the number of copies on the chosen printer (the default printer when none
    ''' is chosen).
    ''' </summary>
    Friend Sub PrintSheet()
        Dim copies As Integer = CInt(Val(AppModule.ActiveConfig(AppConstants.SettingKey.PrintCopies)))
        Dim printer As String = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.PrinterName))

        If copies < 1 Then copies = 1

        If CBool(AppModule.ActiveConfig(AppConstants.SettingKey.PrintShowDialog)) Then
            ResolvedSheet.PrintOut(Preview:=True)
        ElseIf printer <> "" Then
            ResolvedSheet.PrintOut(Copies:=copies, ActivePrinter:=printer)
        Else
            ResolvedSheet.PrintOut(Copies:=copies)
        End If
    End Sub

    ''' <summary>
    ''' Saves the record typed on the sheet (SaveEntry). Returns False, after reporting it, when the
    ''' record could not be saved.
    ''' </summary>
    Friend Function SaveRecord(ByVal silent As Boolean) As Boolean
        Try
            SaveEntry(silent)
            Return True
        Catch ex As Exception
            AppModule.FormatErrorMessage(SessionId, ex, "", False)
            Return False
        End Try
    End Function

End Class
