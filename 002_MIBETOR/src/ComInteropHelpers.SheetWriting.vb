' Fills a report worksheet through Excel COM from a report configuration looked up in
' ExcelExportHelper.ReportConfigs by _cacheKey. PrepareTable runs an OleDb query on the
' configuration's connection and copies the first result row into slot-numbered indexed values.
' WriteSheetData turns off screen updating, events and automatic calculation, fills disabled bound
' ranges from column defaults, and then, depending on _exportMode, clears the result area and
' resets field values. WriteRange spreads one value or an array over a column of count cells, or
' into numbered indexed values. ReleaseWorksheet prints the sheet for some modes. Option Compare
' Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums


Partial Friend Class ComInteropHelpers

    ''' <summary>
    ''' Gives up without any error when the key is missing or empty, when TestQuery fails or when
    ''' there is no connection. In those cases, and when the query returns no rows, the slot values
    ''' keep what they held before.
    ''' </summary>
    Private Sub PrepareTable(ByVal lookupValue As String, ByVal slot As Short)
        Dim connection As OleDbConnection, table As TypedDataTable, adapter As OleDbDataAdapter, _
            isStorage As Boolean, importer As ColumnMetadataImporter, row As DataRow
        Dim key As String = CStr(Me(""))

        If key Is Nothing Then Exit Sub
        If key = "" Then Exit Sub

        importer = ExcelExportHelper.ReportConfigs(_cacheKey).Options
        If Not importer.TestQuery("") Then Exit Sub
        connection = importer.Connection
        If connection Is Nothing Then Exit Sub
        ' The storage-mode flag is passed to both FormatCellValue calls below, so the key and
        ' lookupValue are formatted the same way.
        isStorage = importer.Mode = AppConstants.StorageMode._MF

        importer = Nothing
        table = New TypedDataTable()
        Try
        ' The command text is the formatted key and lookupValue joined into fixed text.
        adapter = New OleDbDataAdapter("I$[R\k@_MV\y]!kL$cM]" & ExcelExportHelper.FormatCellValue(key, 0, isStorage, False) & "RJJmAKJnNFPWTIJAX[dVMsFXP" & ExcelExportHelper.FormatCellValue(lookupValue, 0, isStorage, False), connection)
        adapter.Fill(table)

        ' Only the first row is read and any further rows are ignored. Each target name ends in
        ' the slot number, so slot 3 writes to names ending in "3".
        If table.Rows.Count <> 0 Then
            row = table.Rows(0)
            Me("" & CStr(slot)) = row("")
            Me("" & CStr(slot)) = row("")
            Me("" & CStr(slot)) = row("")
            Me("" & CStr(slot)) = row("")
            Me("" & CStr(slot)) = row("")
            row = Nothing
        End If

        Finally
        ' Runs whether Fill succeeds or throws and disposes the adapter and table. The connection
        ' came from the importer and is only released here, not disposed.
        If adapter IsNot Nothing Then
            adapter.Dispose()
            adapter = Nothing
        End If
        If table IsNot Nothing Then
            table.Dispose()
            table = Nothing
        End If
        End Try
        connection = Nothing
    End Sub

    Public Sub WriteSheetData()
        ' Without a resolved sheet nothing is written and no application state is pushed.
        If ResolvedSheet Is Nothing Then Exit Sub

        Try
            ' Screen updating, events and automatic calculation are switched off during the
            ' writes. The Finally block calls PopState on every exit, including the early Returns and
            ' exceptions.
            Call ExcelExportHelper.ApplicationStates.PushState({
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Calculation, XlCalculation.xlCalculationManual)})
            Dim settings As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(_cacheKey), importer As ColumnMetadataImporter = settings.Options
            Dim rng As Range
            Dim columnIndex As Short, fieldKey As String, defaultValue As Object, columnType As Integer

            ' In bound mode only entries whose IsEnabled is False are written. The SortedList is
            ' walked in key order, so ranges are filled in sorted-caption order.
            If _isBound Then
                Dim primaryRow As Integer
                Dim primaryEntries As SortedList(Of String, AppModule.RangeRecord) = _columnSet.PrimaryEntries
                For Each entry As KeyValuePair(Of String, AppModule.RangeRecord) In primaryEntries
                    Dim item As AppModule.RangeRecord = entry.Value
                    If Not item.IsEnabled Then
                        Select Case LCase(item.Caption)
                            Case "", "", "", ""
                                ' A DateStamp setting of 0 writes today's date with no time. Any
                                ' other value writes the current date and time.
                                If settings.LoadValue(AppConstants.SettingKey2.DateStamp) = 0 Then
                                    item.Range.Value = Today.Date
                                Else
                                    item.Range.Value = Now
                                End If
                            Case ""
                                If _exportMode <> 0 Then
                                    item.Range.Value = ExcelExportHelper.AlertLabels(0)
                                Else
                                    item.Range.Value = ExcelExportHelper.SummaryLabels(0)
                                End If
                            Case ""
                                item.Range.Value = Me("")
                            Case ""
                                item.Range.Value = Me("")
                            ' Captions that fall in this case are left as they are.
                            Case "", "", ""
                            Case Else
                                ' Every default in this loop is read with row index 0, because
                                ' primaryRow is never assigned.
                                item.Range.Value = importer.GetColumnDefault(primaryRow, item.Caption, False)
                        End Select
                    End If
                Next

                Me("") = importer(CShort(importer._YDA))
                Me("") = importer(CShort(importer._vL))
                Me("") = importer(CShort(importer._Y3))

                Dim secondaryRow As Integer
                Dim secondaryEntries As SortedList(Of String, AppModule.RangeRecord) = _columnSet.SecondaryEntries
                ' matchCount is the number of cells WriteRange fills downward for each secondary
                ' range.
                Dim matchCount As Integer = _columnSet.MatchCount
                For Each entry As KeyValuePair(Of String, AppModule.RangeRecord) In secondaryEntries
                    Dim item As AppModule.RangeRecord = entry.Value
                    If Not item.IsEnabled Then
                        Dim fieldName As String = LCase(item.Caption)
                        ' Captions equal to "SKMT" or to ColumnName are skipped. With Option
                        ' Compare Text these matches ignore case.
                        If StrComp(fieldName, "SKMT", CompareMethod.Text) <> 0 Then
                            If StrComp(fieldName, ColumnName, CompareMethod.Text) <> 0 Then
                                Dim target As Range = item.Range
                                Dim fieldValue As Object = importer.GetColumnDefault(secondaryRow, fieldName, True)
                                WriteRange(_worksheet, fieldName, target, matchCount, fieldValue, False)
                            End If
                        End If
                    End If
                Next

                ' In bound mode, mode 0 ends with a new document number, and only _5i goes on to
                ' clear the result area. Every other mode stops here.
                If _exportMode = 0 Then
                    ReadPageValue()
                    Return
                End If
                If _exportMode <> AppConstants.ExportKind._5i Then Return
            End If

            rng = Nothing
            ' rng is cleared first, so the check below only sees a range that LoadRows has
            ' supplied.
            LoadRows(Nothing, Nothing, rng, 0, True, Nothing)
            If rng IsNot Nothing Then
                ' If SelectionEnabled is still True after being set to False, the method returns
                ' and nothing is cleared.
                If SelectionEnabled Then
                    SelectionEnabled = False
                    If SelectionEnabled Then Return
                End If

                With rng
                    ' Subtotals are removed in every mode except _XJ and _nBA. A failure in
                    ' RemoveSubtotal is ignored.
                    If Not (_exportMode = AppConstants.ExportKind._XJ) And Not (_exportMode = AppConstants.ExportKind._nBA) Then
                        Try
                            .RemoveSubtotal()
                        Catch ex As Exception
                        End Try
                    End If
                    ' The current region goes through OffsetRange with a row offset of 1 before
                    ' ClearContents, so its first row is left in place.
                    ExcelExportHelper.OffsetRange(.CurrentRegion, 1, 0, 0, 0).ClearContents()
                End With

                Me("") = ""
                Me("") = ""
                If (_exportMode = AppConstants.ExportKind._XJ Or _exportMode = AppConstants.ExportKind._nBA) OrElse _exportMode = AppConstants.ExportKind.Detail Then
                    For columnIndex = 0 To importer.GetFieldCount(importer._c1) - 1
                        fieldKey = importer.GetFieldName(importer._c1, columnIndex)
                        If HasDefinedName("" & fieldKey) Then
                            columnType = importer.GetColumnKind(importer._c1, columnIndex)
                            ' Each field in _c1 that has a defined name is reset by its kind.
                            ' Kinds 2 and 3 get 0, and every other kind gets an empty string. A
                            ' field of kind 3, for example, becomes 0.
                            Select Case columnType
                                Case 0, 1
                                    defaultValue = ""
                                Case 2, 3
                                    defaultValue = 0
                                Case Else
                                    defaultValue = ""
                            End Select
                            Me("" & fieldKey) = defaultValue
                        End If
                    Next
                    Me("") = ""
                End If

                ' _XJ also sets four values to zero, on top of the reset above.
                If _exportMode = AppConstants.ExportKind._XJ Then
                    Me("") = 0
                    Me("") = 0
                    Me("") = 0
                    Me("") = 0
                End If
            End If

            ExcelExportHelper.ExcelApplication.ActiveWindow.ScrollRow = 1
        Catch ex As Exception
            Throw
        Finally
            ' Restores the screen updating, events and calculation settings pushed at the start.
            ' It runs on early returns and on rethrown exceptions.
            Call ExcelExportHelper.ApplicationStates.PopState()
        End Try
    End Sub

    ''' <summary>
    ''' A string target is resolved against _worksheet, not against the sheet argument, and an
    ''' address that fails to resolve ends the call. Any other exception is swallowed, so a failed
    ''' write leaves the cells unchanged and gives no error.
    ''' </summary>
    Private Sub WriteRange(ByVal sheet As Worksheet, ByVal fieldName As String, ByVal target As Object, ByVal count As Integer, ByVal data As Object, ByVal checkMerged As Boolean)
        Dim mergeState As Object
        Dim lastCell As Range
        Dim values(0) As Object
        Try
            If target Is Nothing Then Exit Sub
            If VarType(target) = VariantType.String Then
                Try
                    target = _worksheet.Range(target)
                Catch ex As Exception
                    Exit Sub
                End Try
            End If

            If checkMerged Then
                ' With checkMerged set, the write goes ahead only when this property returns a
                ' Boolean False.
                mergeState = CallByName(target, "TGKYmACREHPZiI^!XN%DQTX_LAeCD$I$c]B%kdlZJj[LB", CallType.Get)
                If VarType(mergeState) <> VariantType.Boolean Then Exit Sub
                If CBool(mergeState) Then Exit Sub
            End If

            ' An array supplies its first count elements. A scalar is repeated instead, so count 3
            ' with data 7 gives {7, 7, 7}.
            If IsArray(data) Then
                ReDim values(count - 1)
                For i As Integer = 0 To count - 1
                    values(i) = data(i)
                Next
            Else
                ReDim values(count - 1)
                For j As Integer = 0 To count - 1
                    values(j) = data
                Next
            End If

            If Not _isBound Then
                ' A one-dimensional array is a row to Excel. Transpose turns it into a column that
                ' fits the block from target down count-1 rows.
                lastCell = ExcelExportHelper.OffsetRange(CType(target, Range), count - 1, 0, 0, 0)
                sheet.Range(target, lastCell).Value = _worksheet.Application.WorksheetFunction.Transpose(values)
            ElseIf Not Tracker.IsReady Then
                ' When bound and the Tracker is not ready, values go to indexed names made of
                ' fieldName and the numbers 1 through count instead of cells.
                For k As Integer = 1 To count
                    Me(fieldName & "" & CStr(k)) = values(k - 1)
                Next
            Else
                lastCell = ExcelExportHelper.OffsetRange(CType(target, Range), count - 1, 0, 0, 0)
                sheet.Range(target, lastCell).Value = _worksheet.Application.WorksheetFunction.Transpose(values)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub ReleaseWorksheet()
        ' Prints for every mode except 0 and _5i, and a failed print is ignored.
        If _exportMode <> 0 AndAlso _exportMode <> AppConstants.ExportKind._5i Then
            Try
                _worksheet.PrintOut()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
