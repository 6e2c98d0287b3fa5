' Scans a worksheet for a report's line-item group. Workbook names on the sheet that begin with
' the address prefix become field records. The group fields that fall inside the print area become
' the ordered columns of the scan. The number of line rows comes either from a configured count or
' from walking down to the first hidden row. Each property runs LoadMatches when its state is
' still empty, and LoadMatches fills the shared state: the two entry lists, the sorted columns,
' the row count and the ready flag. Option Compare Text makes the plain string comparisons below
' case-insensitive.
Option Compare Text
Imports NetOffice.ExcelApi
Partial Friend Class SheetRowScanner

    ''' <summary>
    ''' The last row number of an Excel worksheet; VerifyGroupColumns stops checking once a column
    ''' has been followed past it.
    ''' </summary>
    Private Const MaxVerifiedRow As Integer = 1048576

    Private _sheetIndex As Integer, _configKey As String, _sheetCaption As String, _sheet As Worksheet, _
    _sheetName As String, _addressPrefix As String, _groupName As String, _tag As String, _kind As Integer
    ''' <summary>
    ''' Matched line-item columns as (column number, field name) pairs, sorted by column number
    ''' after each load.
    ''' </summary>
    Private _matches As System.Collections.Generic.List(Of System.Collections.Generic.KeyValuePair(Of Integer, String))
    ''' <summary>
    ''' Number of line rows: the configured fixed count, or the rows scanned before the first hidden
    ''' row.
    ''' </summary>
    Private _rowCount As Integer
    ''' <summary>
    ''' _isReady starts True; a load sets it True when a fixed row count applies, otherwise
    ''' VerifyGroupColumns decides it. _hasMatches is True exactly when the configured row count for
    ''' the sheet kind is positive.
    ''' </summary>
    Private _isReady As Boolean, _hasMatches As Boolean
    Private _importer As ColumnMetadataImporter
    Private _groupIndex As Integer
    ''' <summary>
    ''' Both lists key by field name case-insensitively, so names that differ only in case yield a
    ''' single entry.
    ''' </summary>
    Private _primaryEntries As SortedList(Of String, AppModule.RangeRecord), _secondaryEntries As SortedList(Of String, AppModule.RangeRecord)
    ''' <summary>
    ''' Reading any of these properties before a load runs LoadMatches without applying protection.
    ''' </summary>
    Public ReadOnly Property MatchCount As Integer
        Get
            If _matches Is Nothing Then LoadMatches(False)
            Return _rowCount
        End Get
    End Property
    Public ReadOnly Property HasMatches As Boolean
        Get
            If _matches Is Nothing Then LoadMatches(False)
            Return _hasMatches
        End Get
    End Property
    ''' <summary>
    ''' FirstValue and LastValue give the field names of the leftmost and rightmost matched columns
    ''' and need at least one matched column.
    ''' </summary>
    Public ReadOnly Property FirstValue As String
        Get
            Dim item As System.Collections.Generic.KeyValuePair(Of Integer, String)
            If _matches Is Nothing Then LoadMatches(False)
            item = _matches(0)
            Return item.Value
        End Get
    End Property
    Public ReadOnly Property LastValue As String
        Get
            If _matches Is Nothing Then LoadMatches(False)
            Dim matchTotal As Integer = _matches.Count
            Dim item As System.Collections.Generic.KeyValuePair(Of Integer, String) = _matches(matchTotal - 1)
            Return item.Value
        End Get
    End Property
    Public ReadOnly Property IsReady As Boolean
        Get
            If _matches Is Nothing Then LoadMatches(False)
            Return _isReady
        End Get
    End Property
    Public ReadOnly Property PrimaryEntries As SortedList(Of String, AppModule.RangeRecord)
        Get
            ' An empty primary list, not an unset _matches, triggers the load here, so a sheet
            ' with no primary names reloads on every read.
            If _primaryEntries.Count = 0 Then LoadMatches(False)
            Return _primaryEntries
        End Get
    End Property
    Public ReadOnly Property SecondaryEntries As SortedList(Of String, AppModule.RangeRecord)
        Get
            If _primaryEntries.Count = 0 Then LoadMatches(False)
            Return _secondaryEntries
        End Get
    End Property
    ''' <summary>
    ''' Stores the sheet context only; nothing is read from the workbook until the first load.
    ''' </summary>
    Friend Sub New(ByVal sheetIndex As Integer, ByVal configKey As String, ByVal kind As Integer, ByVal sheetCaption As String, ByVal sheet As Worksheet, ByVal sheetName As String, ByVal addressPrefix As String, ByVal groupName As String, ByVal tag As String)
        _sheetIndex = sheetIndex
        _configKey = configKey
        _kind = kind
        _sheetCaption = sheetCaption
        _sheet = sheet
        _sheetName = sheetName
        _addressPrefix = addressPrefix
        _groupName = groupName
        _tag = tag
        _primaryEntries = New SortedList(Of String, AppModule.RangeRecord)(StringComparer.OrdinalIgnoreCase)
        _secondaryEntries = New SortedList(Of String, AppModule.RangeRecord)(StringComparer.OrdinalIgnoreCase)

        _isReady = True

    End Sub
    ''' <summary>
    ''' Returns Nothing in every case; its result is the state it fills. It throws
    ''' ApplicationException when the sheet has no print area, and it returns early without touching
    ''' the scan when the report config has no importer.
    ''' </summary>
    Friend Function LoadMatches(ByVal applyProtection As Boolean) As Object
        Dim matchers As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(_configKey)
        _importer = matchers.Options
        If _importer Is Nothing Then Return Nothing
        _groupIndex = _importer.GetTableIndex(_groupName)
        Dim printArea As Range = ExcelExportHelper.GetPrintArea(_sheet)
        If printArea Is Nothing Then
            Throw New ApplicationException("" & _sheetCaption & "")
        End If
        ' The entry lists are rebuilt before the print-area bounds are used, since the matched
        ' columns come from the secondary list.
        LoadPrimaryEntries()
        LoadSecondaryEntries()
        Dim firstColumn As Integer = printArea.Column
        Dim lastColumn As Integer = firstColumn + printArea.Columns.Count - 1
        If _matches IsNot Nothing Then
            If _matches.Count > 0 Then _matches.Clear()
        Else
            _matches = New List(Of KeyValuePair(Of Integer, String))
        End If
        ' A group field is matched only when its column lies inside the print area: for a print
        ' area B:F the bounds are 2 and 6, so a field in column H is left out.
        For Each entry As KeyValuePair(Of String, AppModule.RangeRecord) In _secondaryEntries
            Dim record As AppModule.RangeRecord = entry.Value
            If record.Index = _groupIndex Then
                If record.Priority >= firstColumn Then
                    If record.Priority <= lastColumn Then
                        _matches.Add(New KeyValuePair(Of Integer, String)(record.Priority, record.Caption))
                    End If
                End If
            End If
        Next
        ' Sorting by column makes _matches(0) the leftmost column, which the row scan below
        ' addresses.
        _matches.Sort(Function(x, y) x.Key.CompareTo(y.Key))
        Dim fixedRowCount As Integer
        ' Kind 0 reads the standard count, kind 8 the extended count, and any other kind the
        ' custom count.
        If _kind = 0 Then
            fixedRowCount = CInt(matchers.LoadValue(AppConstants.SettingKey2.StandardRowCount))
        ElseIf _kind = 8 Then
            fixedRowCount = CInt(matchers.LoadValue(AppConstants.SettingKey2.ExtendedRowCount))
        Else
            fixedRowCount = CInt(matchers.LoadValue(AppConstants.SettingKey2.CustomRowCount))
        End If
        _hasMatches = fixedRowCount > 0
        If _hasMatches Then
            _rowCount = fixedRowCount
            _isReady = True
        Else
            ' The counter ends one past the last visible row, hence the decrement after the loop:
            ' if rows 1 to 12 are visible and row 13 is hidden, the loop exits at 13 and the count
            ' becomes 12. An empty match list makes _matches(0) throw inside the Try, so the count
            ' ends at 0.
            _rowCount = 1
            Do
                Dim rowRange As Range = Nothing
                Try
                    rowRange = _sheet.Range(_addressPrefix & _matches(0).Value & "$" & CStr(_rowCount))
                Catch ex As Exception
                    Exit Do
                End Try
                ' The first hidden row stops the scan; otherwise it ends when building the address
                ' throws.
                Dim rowHidden As Object = rowRange.EntireRow.Hidden
                ' Hidden is read before the range proxies are released, so the test below uses the
                ' stored value.
                rowRange.DisposeChildInstances()
                rowRange.Dispose()
                If rowHidden Then Exit Do
                _rowCount += 1
            Loop
            _rowCount -= 1
            VerifyGroupColumns()
        End If
        If applyProtection Then ApplyRowProtection()
        Return Nothing
    End Function
    ''' <summary>
    ''' Checks that every group field resolves, for each row from 2 to the row count, to a cell in
    ''' the same column as its row-1 address, on consecutive rows. A field whose header address
    ''' cannot be built is skipped, while any other failure marks the scanner not ready. Example:
    ''' with a header at D1, row 2 must resolve to D2 and row 3 to D3; D2 followed by D4 fails.
    ''' </summary>
    Private Function VerifyGroupColumns() As Boolean
        Dim columnNames() As String = _importer.GetFieldNames(_groupIndex)
        For k As Integer = 0 To columnNames.Length - 1
            Dim headerRange As Range = Nothing
            Try
                headerRange = _sheet.Range(_addressPrefix & columnNames(k) & "$1:$1")
            Catch ex As Exception
                Continue For
            End Try
            Dim columnNumber As Integer = headerRange.Column
            Dim rowNumber As Integer = headerRange.Row
            Dim lastRow As Integer = _rowCount
            For r As Integer = 2 To lastRow
                Dim cell As Range
                Try
                    cell = _sheet.Range(_addressPrefix & columnNames(k) & "$" & CStr(r))
                Catch ex As Exception
                    _isReady = False
                    Return False
                End Try
                If cell.Column <> columnNumber Then
                    _isReady = False
                    Return False
                End If
                If cell.Row = rowNumber + 1 Then
                    rowNumber += 1
                    ' Past the sheet's last row no further rows can exist, so the check ends as
                    ' ready without looking at the remaining fields.
                    If rowNumber > MaxVerifiedRow Then
                        _isReady = True
                        Return True
                    End If
                Else
                    _isReady = False
                    Return False
                End If
            Next
        Next
        _isReady = True
        Return True
    End Function
    ''' <summary>
    ''' Returns the highest row, searching down from the row count, in which any matched column
    ''' holds a value. Kind 0 needs non-blank text, kinds 1 to 3 need a non-zero number, and other
    ''' kinds never count. Returns 0 when no row qualifies; with 10 rows and only row 7 holding text
    ''' in a kind 0 column, the result is 7.
    ''' </summary>
    Friend Function ResolveColumnIndex(ByVal importer As ColumnMetadataImporter, ByVal cellValues As ComInteropHelpers, ByVal sheetType As Integer) As Integer
        If _matches Is Nothing Then LoadMatches(False)
        For row As Integer = _rowCount To 1 Step -1
            For index As Integer = 0 To _matches.Count - 1
                Dim entry As KeyValuePair(Of Integer, String) = _matches(index)
                Dim columnName As String = entry.Value
                ' Values are looked up by a key made of the field name, an exclamation mark and
                ' the row number.
                Dim cellValue As Object = cellValues(columnName & "!" & CStr(row))
                If Not IsDBNull(cellValue) AndAlso Not IsNothing(cellValue) Then
                    Select Case importer.GetColumnKind(sheetType, columnName)
                        Case 0
                            If Trim(CStr(cellValue)) <> "" Then Return row
                        Case 1 To 3
                            If IsNumeric(cellValue) AndAlso cellValue <> 0 Then Return row
                    End Select
                End If
            Next
        Next
        Return 0
    End Function
    ''' <summary>
    ''' The workbook names of this sheet that start with the prefix, outside the line-item group:
    ''' one entry per field (the text after the prefix). A cell that holds a formula is marked
    ''' enabled, so a new document does not overwrite it.
    ''' </summary>
    Private Sub LoadPrimaryEntries()
        LoadEntries(_primaryEntries, False)
    End Sub

    ''' <summary>
    ''' The same for the fields of the line-item group: the entry's range is the first line cell of
    ''' the column, Priority its column number and Index the group.
    ''' </summary>
    Private Sub LoadSecondaryEntries()
        LoadEntries(_secondaryEntries, True)
    End Sub

    ''' <summary>
    ''' The filters apply in order. The name must start with the prefix, leave a non-empty field not
    ''' yet listed, belong or not belong to the group as lineItems asks, and refer to a range whose
    ''' first cell is on this sheet. Array.IndexOf compares group field names case-sensitively,
    ''' unlike the prefix test.
    ''' </summary>
    Private Sub LoadEntries(ByVal entries As SortedList(Of String, AppModule.RangeRecord), ByVal lineItems As Boolean)
        Dim groupColumns() As String = _importer.GetFieldNames(_groupIndex)
        Dim book As Workbook = CType(_sheet.Parent, Workbook)
        Dim field As String
        Dim target As Range

        entries.Clear()
        For Each item As Name In book.Names
            If StrComp(Left(item.Name, Len(_addressPrefix)), _addressPrefix, CompareMethod.Text) <> 0 Then Continue For
            field = Mid(item.Name, Len(_addressPrefix) + 1)
            ' The first name for a field wins; later ones, including those differing only in case,
            ' are skipped.
            If field = "" OrElse entries.ContainsKey(field) Then Continue For
            If (groupColumns IsNot Nothing AndAlso Array.IndexOf(groupColumns, field) <> -1) <> lineItems Then Continue For

            Try
                target = CType(item.RefersToRange.Cells(1, 1), Range)
                If StrComp(CStr(target.Worksheet.Name), _sheet.Name, CompareMethod.Text) <> 0 Then Continue For
            Catch ex As Exception
                ' A name that refers to no range (a constant or a formula) is not a cell.
                Continue For
            End Try

            Dim record As New AppModule.RangeRecord
            record.Label = item.Name
            record.Caption = field
            record.Range = target
            ' Index -1 keeps primary records out of the group tests in LoadMatches and
            ' ApplyRowProtection, which also rely on Priority being the column number.
            record.Index = If(lineItems, _groupIndex, -1)
            record.Priority = target.Column
            record.IsEnabled = CBool(target.HasFormula)
            record.IsLocked = CBool(target.Locked)
            entries.Add(field, record)
        Next
    End Sub

    ''' <summary>
    ''' Every line row of the matched columns gets the protection of the column's first line cell:
    ''' formula cells and locked cells are locked, input cells stay open. The sheet must be
    ''' unprotected while this runs.
    ''' </summary>
    Private Sub ApplyRowProtection()
        ' With no rows there is nothing to lock, and a count of 0 would otherwise give an offset
        ' of -1.
        If _rowCount < 1 Then Exit Sub

        For Each entry As KeyValuePair(Of String, AppModule.RangeRecord) In _secondaryEntries
            Dim record As AppModule.RangeRecord = entry.Value
            If record.Index = _groupIndex Then
                ' The block runs from the first line cell down _rowCount rows: a record at E10
                ' with a row count of 5 covers E10:E14.
                _sheet.Range(record.Range, record.Range.Offset(_rowCount - 1, 0)).Locked = record.IsEnabled OrElse record.IsLocked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops the sheet, the data layer and the scan, when the slot lets go of its sheet.
    ''' </summary>
    Friend Sub Release()
        ' The entry lists are cleared rather than dropped, since the PrimaryEntries getter reads
        ' their Count.
        _sheet = Nothing
        _importer = Nothing
        _matches = Nothing
        _primaryEntries.Clear()
        _secondaryEntries.Clear()
    End Sub
End Class
