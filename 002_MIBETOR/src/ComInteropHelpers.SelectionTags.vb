' Shows a tag when the user selects a cell that carries a workbook-level name, and acts when that
' tag is clicked. ApplyTagFromSelection first checks that the target is the selected cell and lies
' inside the print area. It then strips a prefix from the cell's name and splits off any numeric
' suffix. Next it finds which of ColumnIndexes the name belongs to and hands the result to
' TagInfo. ExportSelectedColumn handles TagInfo.Notified and turns the tag's caption and level
' into an ExportSheet call. SyncChangedRow writes back a changed DataSet row, and IsVisible
' switches SecondarySheet. Option Compare Text makes every plain string comparison here
' case-insensitive.
Option Compare Text

Imports NetOffice.ExcelApi

Partial Friend Class ComInteropHelpers

#Region "declaration"

#End Region

#Region "class handling"
    Friend Sub ApplyTagFromSelection(ByVal target As Range)
        Dim targetRow As Integer
        Dim targetColumn As Integer
        Dim areaLeft As Integer
        Dim areaTop As Integer
        Dim areaRight As Integer
        Dim areaBottom As Integer

        Dim options As ColumnMetadataImporter
        Dim tagName As String

        Dim phaseColumn As Integer
        Dim found As Boolean

        Dim selectionRow As Integer
        Dim selectionColumn As Integer

        Dim setting As Object
        Dim settingEmpty As Boolean

        Dim area As Range
        Dim phaseIndex As Integer
        Dim valueIndex As Integer
        Dim columnIndex As Integer
        Dim values() As String
        Dim itemIndex As Integer
        Dim rangeName As Name = Nothing

        ' The tag is cleared first, so every early return below leaves no stale tag on screen.
        TagInfo.ClearTag()

        Dim baseName As String
        Dim config As CaseInsensitiveMatchers
        Dim hasIndex As Boolean
        Dim separatorPos As Integer
        Dim sheetName As String

        Try
            config = ExcelExportHelper.ReportConfigs(_cacheKey)
            options = config.Options
            If options Is Nothing Then Return

            If config(True) Then Return

            ' Only the first cell of the selection and of the target are compared, so a multi-cell
            ' selection still counts when its top-left cell is the target's.
            Dim selectedCell As Range = CType(ExcelExportHelper.ExcelApplication.Selection, Range).Cells(1, 1)
            selectionRow = selectedCell.Row
            selectionColumn = selectedCell.Column

            Dim targetCell As Range = target.Cells(1, 1)
            targetRow = targetCell.Row
            targetColumn = targetCell.Column

            If selectionRow <> targetRow Then Return
            If selectionColumn <> targetColumn Then Return

            area = ExcelExportHelper.GetPrintArea(_worksheet)
            areaTop = area.Row
            areaLeft = area.Column
            ' Bounds are inclusive: an area starting at row 5 with 10 rows gives areaBottom 5 + 10
            ' - 1 = 14.
            areaBottom = areaTop + area.Rows.Count - 1
            areaRight = areaLeft + area.Columns.Count - 1
            ' The COM range is dropped once its bounds are copied into integers.
            area = Nothing

            If targetRow < areaTop Then Return
            If targetRow > areaBottom Then Return
            If targetColumn < areaLeft Then Return
            If targetColumn > areaRight Then Return

            Dim workbookNames As Names = CType(_worksheet.Parent, Workbook).Names
            sheetName = _worksheet.Name
            If InStr(sheetName, "", CompareMethod.Text) <> 0 Then
                sheetName = "" & sheetName & ""
            End If

            ' Names.Item is searched by its third argument, a reference text built from the sheet
            ' name and the cell address, so only a name defined on exactly this cell is found.
            rangeName = workbookNames.Item(Nothing, Nothing, "" & sheetName & "" & target.Cells(1, 1).Address)
            If rangeName Is Nothing Then Return

            tagName = rangeName.Name
            ' Only names beginning with the fixed three-character prefix are tags; the leading
            ' Len(Separator) characters are then removed.
            If StrComp(Left(tagName, 3), "", CompareMethod.Text) <> 0 Then Return

            tagName = Mid(tagName, Len(Separator) + 1)
        Catch ex As Exception
            ' Any COM failure during the lookup ends quietly with no tag shown.
            Return
        End Try

        baseName = tagName
        hasIndex = False
        ' When the text after the last separator is numeric, baseName keeps everything up to and
        ' including that separator. For example, a separator at position 6 followed by digits
        ' gives the first six characters and hasIndex True.
        separatorPos = InStrRev(tagName, "", -1, CompareMethod.Text)
        If separatorPos <> 0 Then
            If IsNumeric(Mid(tagName, separatorPos + 1)) Then
                baseName = Left(tagName, separatorPos)
                hasIndex = True
            End If
        End If

        found = False

        setting = AppModule.ActiveConfig(AppConstants.SettingKey.PhaseFilter)
        ' The filter is read late-bound through CallByName. Character n+1 of it enables column n,
        ' so with a three-character setting only indexes 0 to 2 can pass unless settingEmpty.
        setting = CallByName(setting, "", CallType.Get)
        settingEmpty = (setting = "")

        For phaseIndex = 0 To UBound(ColumnIndexes, 1)
            ' Indexed names may only match the _us column and unindexed names only the others.
            ' Within an enabled column, baseName is compared with that column's RowValues, and the
            ' first match ends both loops.
            If (Not hasIndex AndAlso ColumnIndexes(phaseIndex) <> options._us) _
               OrElse (hasIndex AndAlso ColumnIndexes(phaseIndex) = options._us) Then

                If settingEmpty _
                   OrElse (phaseIndex + 1 <= Len(setting) AndAlso Mid(CStr(setting), phaseIndex + 1, 1) = "") Then

                    For valueIndex = 0 To UBound(RowValues(phaseIndex), 1)
                        If StrComp(baseName, RowValues(phaseIndex)(valueIndex), CompareMethod.Text) = 0 Then
                            phaseColumn = ColumnIndexes(phaseIndex)
                            found = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If found Then Exit For
        Next

        If Not found Then
            ' Fallback search over enabled columns other than _q1, _pb and _Su, using each
            ' column's custom values.
            For columnIndex = 0 To UBound(ColumnIndexes, 1)
                If settingEmpty _
                   OrElse (columnIndex + 1 <= Len(setting) AndAlso Mid(CStr(setting), columnIndex + 1, 1) = "") Then

                    If options._q1 <> ColumnIndexes(columnIndex) _
                       AndAlso options._pb <> ColumnIndexes(columnIndex) _
                       AndAlso options._Su <> ColumnIndexes(columnIndex) Then

                        values = options.GetCustomColumns(ColumnIndexes(columnIndex))
                        If values IsNot Nothing Then
                            For itemIndex = 0 To UBound(values, 1)
                                If ColumnIndexes(columnIndex) <> options._us Then
                                    If StrComp(tagName, values(itemIndex), CompareMethod.Text) = 0 Then
                                        phaseColumn = ColumnIndexes(columnIndex)
                                        found = True
                                        Exit For
                                    End If
                                Else
                                    ' For the _us column a value only needs to be a prefix: a
                                    ' four-character value is compared with the first four
                                    ' characters of tagName.
                                    If StrComp(Left(tagName, Len(values(itemIndex))), values(itemIndex), CompareMethod.Text) = 0 Then
                                        phaseColumn = ColumnIndexes(columnIndex)
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                If found Then Exit For
            Next
        End If

        Try
            ' The selection is read again, so a tag is shown only if the target is still the
            ' selected cell once the search has finished.
            Dim currentCell As Range = CType(ExcelExportHelper.ExcelApplication.Selection, Range).Cells(1, 1)
            selectionRow = currentCell.Row
            selectionColumn = currentCell.Column

            If selectionColumn <> targetColumn Then Return
            If selectionRow <> targetRow Then Return
        Catch ex As Exception
            Return
        End Try

        If found Then
            TagInfo.ShowTag(target, tagName, phaseColumn, "")
        End If
    End Sub

    ''' <summary>
    ''' Runs when TagInfo raises Notified. Excel must pass EnsureExcelInteractive with one of two
    ''' flag pairs, or nothing happens. An empty caption or any listed special column triggers the
    ''' default export. The _us column exports by its numeric suffix, and every other column does
    ''' nothing.
    ''' </summary>
    Private Sub ExportSelectedColumn() Handles TagInfo.Notified
        Dim options As ColumnMetadataImporter
        Dim config As CaseInsensitiveMatchers
        Dim tagText As String
        Dim columnIndex As Integer
        Dim separatorPos As Integer
        Dim number As Integer

        Try
            If Not ExcelExportHelper.EnsureExcelInteractive(SessionId, False, True) Then
                If Not ExcelExportHelper.EnsureExcelInteractive(SessionId, True, False) Then Return
            End If

            config = ExcelExportHelper.ReportConfigs(_cacheKey)
            options = config.Options
            If options Is Nothing Then Return

            tagText = TagInfo.Caption
            columnIndex = TagInfo.Level

            If tagText = "" Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options.GetTableIndex(KeyColumn) Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            ' _Y3 triggers the default export only when it is not also the ValueColumn table
            ' index.
            If columnIndex <> options.GetTableIndex(ValueColumn) AndAlso columnIndex = options._Y3 Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options._YDA Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options._vL Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options._q1 Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options._pb Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex = options._Su Then
                config.ExportSheet("", 0, 0)
                Return
            End If

            If columnIndex <> options._us Then Return

            separatorPos = InStrRev(tagText, "", -1, CompareMethod.Text)
            If separatorPos = 0 Then Return

            ' Integer.TryParse rejects suffixes that are not whole numbers or overflow Integer,
            ' and in that case nothing is exported. A suffix of 12 is appended to the fixed prefix
            ' as "12".
            If Not Integer.TryParse(Mid(tagText, separatorPos + 1), number) Then Return

            config.ExportSheet("" & CStr(number), 0, 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the changed version of the row keyed by this object's ColumnName value and writes
    ''' it to the sheet when it was modified.
    ''' </summary>
    Friend Sub SyncChangedRow(ByVal source As DataSet)
        Dim key As String
        Dim changes As DataTable
        Dim row As TypedDataRow

        Try
            If ResolvedSheet Is Nothing Then Return

            key = CStr(Me(ColumnName))
            If key Is Nothing Then Return
            If key = "" Then Return
            If Len(key) < 1 Then Return

            ' GetChanges returns Nothing when the table has no pending changes, which ends the
            ' sync.
            changes = source.Tables(TableName).GetChanges()
            If changes Is Nothing Then Return

            row = CType(changes.Rows.Find(key), TypedDataRow)
            If row Is Nothing Then
                Try
                    ' When Find misses, deleted rows are searched with a filter. Taking (0) of an
                    ' empty result throws, and the inner Catch turns that into Nothing.
                    row = CType(changes.Select(ColumnName & "" & key & "", "", DataViewRowState.Deleted)(0), TypedDataRow)
                Catch ex As Exception
                    row = Nothing
                End Try
            End If

            If row Is Nothing Then Return

            ' Only rows that are not deleted, still carry the same key and are Modified are
            ' written; added rows are not. A deleted row's key is read from its Original version,
            ' because its current values cannot be accessed.
            If (row.RowState And DataRowState.Deleted) <> DataRowState.Deleted Then
                If StrComp(CStr(row(ColumnName)), key, CompareMethod.Text) = 0 Then
                    If (row.RowState And DataRowState.Modified) = DataRowState.Modified Then
                        WriteRecordToSheet(row, Nothing)
                    End If
                End If
            Else
                If StrComp(CStr(row(ColumnName, DataRowVersion.Original)), key, CompareMethod.Text) <> 0 Then
                    Return
                End If
            End If
        Catch ex As Exception
            ' Failures are reported through FormatErrorMessage for this session instead of being
            ' raised.
            AppModule.FormatErrorMessage(SessionId, ex, "" & ErrorTitle & "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Visible means no SecondarySheet is set. The setter does anything only when TimeoutSeconds is
    ''' at least 1. Hiding stores this worksheet as SecondarySheet and showing clears it. TagInfo is
    ''' created if needed and cleared, and the inverse of value is saved as the HideSecondarySheet
    ''' setting.
    ''' </summary>
    Friend Property IsVisible As Boolean
        Get
            Return SecondarySheet Is Nothing
        End Get
        Set(ByVal value As Boolean)
            If AppModule.TimeoutSeconds >= 1 Then
                If Not value Then
                    SecondarySheet = _worksheet
                ElseIf SecondarySheet IsNot Nothing Then
                    SecondarySheet = Nothing
                End If

                If TagInfo Is Nothing Then
                    CreateTagInfo()
                End If

                If TagInfo IsNot Nothing Then
                    TagInfo.ClearTag()
                End If

                AppModule.ActiveConfig(AppConstants.SettingKey.HideSecondarySheet) = Not value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Makes the same default export call that ExportSelectedColumn uses for its special columns.
    ''' </summary>
    Private Sub ExportDefault()
        ExcelExportHelper.ReportConfigs(_cacheKey).ExportSheet("", 0, 0)
    End Sub

#End Region

End Class
