' Option Compare Text makes every string comparison in this file case-insensitive. The code reacts
' to worksheet events. A change on the watched sheet sends the changed cell through
' ApplyNamedCellValue, which picks a lookup column from the cell's defined name, finds a metadata
' record by the cell's value and writes that record back. Activation or selection change on the
' secondary sheet goes to tag handling instead. WatchedSheet is detached during writes and
' reattached to _worksheet afterwards, and GetTextAreaValue resolves text through the same
' metadata lookups.
Option Compare Text

Partial Friend Class ComInteropHelpers

    ' ********************************************************************************
    ' Function : HasDefinedName
    ' Purpose  : Check that the workbook holds the defined name (with separator).
    ' Output   : TRUE=Yes FALSE=NO
    ' ********************************************************************************
    Friend Function HasDefinedName(ByVal name As String) As Boolean
        Try
            ' Callers pass the bare name, and the Separator prefix is added here before the
            ' lookup.
            name = Separator & name
            ' Names.Item throws when the name is absent, and the Catch turns that into False, so
            ' the returned object itself is never used.
            Dim definedName As Object = ExcelExportHelper.ReportConfigs(_cacheKey).Book.Names.Item(name, Nothing, Nothing)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' ********************************************************************************
    ' Function : ContainsDigit
    ' Purpose  : Verify the text holds at least one numeric character.
    ' Output   : TRUE=Yes FALSE=NO
    ' ********************************************************************************
    Private Function ContainsDigit(ByVal text As String) As Boolean
        Dim n As Short, l As Short
        Dim bol As Boolean = False

        ' Empty text gives a length of 0, so the loop is skipped and False is returned. For "AB3",
        ' the loop reaches n=3, IsNumeric("3") is True and the loop stops.
        l = Len(text)
        For n = 1 To l
            If IsNumeric(Mid(text, n, 1)) Then
                bol = True
                Exit For
            End If
        Next
        Return bol
    End Function

    ' ********************************************************************************
    ' Function : GetTextAreaValue
    ' Purpose  : Return the text area, from the own value or else from the
    '            metadata record found by key or by column.
    ' ********************************************************************************
    Public Function GetTextAreaValue() As String
        Dim sFN As String
        Dim tc As TypedDataRow
        Dim rAccoreTC As ColumnMetadataImporter
        Dim rtArea As String
        Dim roT As String = ""

        ' An unbound instance has no fields to read, so it yields an empty string.
        If Not _isBound Then Return ""

        ' The record's own TEXT_AREA wins, then the match by AREA_KEY on KeyColumn, then the match
        ' by the ColumnName value on TableName.
        roT = CStr(Me("TEXT_AREA"))
        If roT <> "" Then Return roT

        rtArea = CStr(Me("AREA_KEY"))
        If rtArea = "" Then Return ""

        rAccoreTC = ExcelExportHelper.ReportConfigs(_cacheKey).Options
        If rAccoreTC Is Nothing Then Return ""

        ' Look up the record by the key column.
        Try
            ' A throwing lookup is treated as no match, so the table-column fallback below still
            ' runs.
            tc = rAccoreTC.LookupRecord(KeyColumn, rtArea)
            If tc IsNot Nothing Then
                roT = CStr(tc("TEXT_AREA"))
            End If
        Catch ex As Exception
            roT = ""
        End Try

        If roT <> "" Then Return roT

        ' Look up the record by the table column.
        Try
            ' The value held in this record's ColumnName field is what is searched for in the
            ' TableName column.
            sFN = CStr(Me(ColumnName))

            If sFN <> "" Then
                tc = rAccoreTC.LookupRecord(TableName, sFN)
                If tc IsNot Nothing Then
                    roT = CStr(tc("TEXT_AREA"))
                End If
            End If
        Catch ex As Exception
            roT = ""
        End Try

        Return roT
    End Function

    ' ********************************************************************************
    ' SubRoutine : HandleRangeChange
    Private Sub HandleRangeChange(ByVal target As NetOffice.ExcelApi.Range) Handles WatchedSheet.ChangeEvent
        Try
            ' Exceptions are swallowed so that a failed lookup never propagates out of the Excel
            ' change event.
            ApplyNamedCellValue(target)
        Catch ex As Exception
        End Try
    End Sub

    ' ********************************************************************************
    ' SubRoutine : ApplyNamedCellValue
    ' Purpose    : Find the metadata record for a named cell and apply it.
    ' ********************************************************************************
    Private Sub ApplyNamedCellValue(ByVal inp As NetOffice.ExcelApi.Range)
        Dim ix As CaseInsensitiveMatchers
        Dim tc As ColumnMetadataImporter
        Dim sc As Integer
        Dim tc1 As TypedDataRow
        Dim st As String
        Dim il As Short
        Dim tStr As String
        Dim range99 As Boolean = False

        Try
            ix = ExcelExportHelper.ReportConfigs(_cacheKey)
            tc = ix.Options
            If tc Is Nothing Then Exit Sub
            ' When the config indexer called with True returns True, nothing is applied.
            If ix(True) Then Exit Sub
            ix = Nothing

            ' Collect the cell's name and value.
            tStr = CStr(CallByName(inp.Name, "NAME_PROPERTY", CallType.Get))
            ' Cells without a defined name are ignored.
            If tStr Is Nothing OrElse tStr = "" Then Exit Sub

            il = 0
            st = CStr(inp.Value)
            If st Is Nothing OrElse st = "" Then Exit Sub

            ' The handler exits only when both settings are below their limits; either one alone
            ' lets it continue.
            If AppModule.ActiveConfig(AppConstants.SettingKey.LookupMode) < 0 AndAlso AppModule.ActiveConfig(AppConstants.SettingKey.LookupLevel) < 1 Then Exit Sub

            ' Three name forms are accepted. An example is Separator & "COLUMN_PREFIX3", which
            ' gives il=3 and searches column tc._us. A non-numeric suffix makes CShort throw, and
            ' the Catch ends the handler quietly.
            If StrComp(tStr, Separator & "KEY_CELL", CompareMethod.Text) = 0 Then
                If Not AppModule.ActiveConfig(AppConstants.SettingKey.AllowKeyLookup) Then Exit Sub
                sc = tc.GetTableIndex(KeyColumn)
            ElseIf StrComp(Left(tStr, Len(Separator & "COLUMN_PREFIX")), Separator & "COLUMN_PREFIX", CompareMethod.Text) = 0 Then
                If Not AppModule.ActiveConfig(AppConstants.SettingKey.AllowIndexedLookup) Then Exit Sub
                il = CShort(Mid(tStr, Len(Separator & "COLUMN_PREFIX") + 1))
                If il < 1 Then Exit Sub
                sc = tc._us
            ElseIf StrComp(tStr, Separator & ColumnName, CompareMethod.Text) = 0 Then
                If Not AppModule.ActiveConfig(AppConstants.SettingKey.AllowColumnLookup) Then Exit Sub
                sc = tc.GetTableIndex(TableName)
            Else
                Exit Sub
            End If

            tc1 = tc.LookupRecord(sc, st)
            If tc1 Is Nothing Then Exit Sub

            ' Pause the sheet watching while the record is applied.
            range99 = WatchedSheet IsNot Nothing
            ' Clearing WatchedSheet unhooks the Handles clause, so writes made below do not
            ' re-raise ChangeEvent and recurse into this method.
            If range99 Then WatchedSheet = Nothing

            ' Records matched through columns _q1, _pb or _Su fill the sheet. Others are written
            ' to line il, which stays 0 for key and column names.
            If sc = tc._q1 OrElse sc = tc._pb OrElse sc = tc._Su Then
                WriteRecordToSheet(tc1, Nothing)
            Else
                WriteRecordToLine(tc1, il)
            End If
            tc1 = Nothing
        Catch ex As Exception
        Finally
            ' The watch is reattached to _worksheet only if it was attached on entry, and this
            ' also happens after an exception.
            If range99 Then WatchedSheet = _worksheet
        End Try
    End Sub

    ' ********************************************************************************
    ' SubRoutine : ProcessSelection
    Private Sub ProcessSelection() Handles SecondarySheet.ActivateEvent
        Dim selectedRange As NetOffice.ExcelApi.Range

        Try
            ' Selection can be something other than a Range. In that case TryCast yields Nothing
            ' and no processing happens.
            selectedRange = TryCast(ExcelExportHelper.ExcelApplication.Selection, NetOffice.ExcelApi.Range)

            If selectedRange IsNot Nothing Then
                ProcessRange(selectedRange)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub UpdateChain()
        ' The chain is refreshed only when both a worksheet and TagInfo exist.
        If _worksheet IsNot Nothing Then
            If TagInfo IsNot Nothing Then
                TagInfo.UpdateChain()
            End If
        End If
    End Sub

    Friend Sub SafeUpdateChain()
        ' Here no checks are made, and the Try absorbs a missing TagInfo or any failure during the
        ' update.
        Try
            TagInfo.UpdateChain()
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub ProcessRange(ByVal target As NetOffice.ExcelApi.Range) Handles SecondarySheet.SelectionChangeEvent
        Try
            ' Errors are swallowed so that the selection event never surfaces an exception to
            ' Excel.
            ApplyTagFromSelection(target)
        Catch ex As Exception
        End Try
    End Sub

End Class
