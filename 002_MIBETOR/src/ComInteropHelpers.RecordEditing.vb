' These routines tie one worksheet page to a record table held in the importer cached under
' _cacheKey. They look up records by the value in the ColumnName cell, create or update rows from
' the page's cells, commit them through LoadRows, and open InvoiceEditForm on an existing record.
' Every method fetches the importer afresh from ExcelExportHelper.ReportConfigs, and most act only
' when _exportMode is 0. Option Compare Text makes every string comparison here case-insensitive,
' including the empty checks and the code-cell comparison after a save.
Option Compare Text

Partial Friend Class ComInteropHelpers

#Region "happyfamilies"

    Public Sub ReadPageValue()

        Dim value As String

        ' A missing importer is reported and ends the call before any cell is read.
        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options

        If importer Is Nothing Then
            AppModule.ShowMessage("Nevaliden kod ili kriteriq na elementa.", vbOKOnly, AppModule.DefaultCaption)
            Exit Sub
        End If

        value = ""
        value = Trim(CStr(Me(ColumnName)))

        ' A non-empty cell must resolve to a record through LookupRecord, or the method exits and
        ' changes nothing; an empty cell goes straight on to a new entry.
        If value IsNot Nothing AndAlso value <> "" Then

            If importer.LookupRecord(TableName, value) Is Nothing Then Exit Sub

        End If

        value = ""
        ' The cell is then written with whatever value holds after this call, starting from an
        ' empty string.
        importer.AppendEntry(CShort(importer.GetTableIndex(TableName)), value)

        ' WatchedSheet is cleared during the write so the watcher does not see the change, then
        ' set to _worksheet rather than to the object it held before.
        Dim watching As Boolean = WatchedSheet IsNot Nothing

        If watching Then WatchedSheet = Nothing

        Me(ColumnName) = value

        If watching Then WatchedSheet = _worksheet

    End Sub

    ''' <summary>
    ''' When silent is True, each failure raises an exception instead of showing a message box, and
    ''' the list windows are not refreshed.
    ''' </summary>
    Public Sub SaveEntry(Optional silent As Boolean = False)

        Dim code As String
        Dim name As String
        Dim row As TypedDataRow
        Dim firstValue As String
        Dim secondValue As String
        Dim message As String
        Dim keyIndex As Integer
        Dim answer As Short
        Dim isNew As Boolean

        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options

        row = Nothing

        code = Trim(CStr(Me("")))
        keyIndex = importer.GetTableIndex(KeyColumn)

        name = Trim(CStr(Me("")))

        ' A non-empty name is required; without one the method reports or throws and saves
        ' nothing.
        If Len(name) >= 1 Then

            isNew = True

        Else

            message = "" & _footerText & ""

            If silent Then
                Throw New ApplicationException(message)
            Else
                AppModule.ShowMessage(message, vbInformation + vbOKOnly, AppModule.DefaultCaption)
                Exit Sub
            End If

        End If

        ' code is declared String, so this test reduces to a non-empty code.
        If VarType(code) = VariantType.String AndAlso Len(code) > 0 Then

            row = importer.LookupRecord(keyIndex, code)

            If row Is Nothing Then

                isNew = True

            ElseIf silent Then

                isNew = False

            Else

                answer = CShort(AppModule.ShowMessage("" & _footerText & "s kod/kriterii" & code & _
                                                      "s ime" & _footerText & " v nomenklatura" & _footerText & "?", _
                                                      vbQuestion + vbYesNo, AppModule.DefaultCaption))

                ' With vbYesNo, 6 is Yes and 7 is No. Yes clears the code to make a new record, No
                ' updates the found row, and 2 (Cancel) leaves.
                If answer = 2 Then Exit Sub

                If answer <> 6 Then
                    isNew = False
                Else
                    code = ""
                    row = Nothing
                    isNew = True
                End If

            End If

        End If

        If isNew Then

            ' A new record with no code gets one from AppendEntry, and a failed append aborts with
            ' an exception.
            If row Is Nothing Then row = importer.LookupRecord(keyIndex, "")

            If code = "" Then

                If Not importer.AppendEntry(CShort(keyIndex), code) Then
                    Throw New Exception("Kod""" & _footerText & """ ne sushtestvuva!")
                End If

            End If

        End If

        ' Fields are set inside BeginEdit/EndEdit, and the current date is stamped on every save.
        row.BeginEdit()
        row(_noteText) = code
        row(_dataPath) = name
        row("") = Today.Date

        ' Only new records get the creation fields, plus defaults when _exportMode is 0 or _5i.
        If isNew Then

            row("") = Today.Date
            row("") = importer(CShort(importer._4bA))

            If _exportMode = 0 OrElse _exportMode = AppConstants.ExportKind._5i Then
                row("") = 0
                row("") = AppConstants._K0._r6
            End If

        End If

        ' Each optional cell is copied only when the sheet defines that name.
        If HasDefinedName("") Then row("") = Me("")
        If HasDefinedName("") Then row("") = Me("")
        If HasDefinedName("") Then row("") = Me("")
        If HasDefinedName("") Then row("") = Me("")
        If HasDefinedName("") Then row("") = Me("")
        If HasDefinedName("") Then row("") = Me("")

        TransferRecordCells(row, True, 0)

        firstValue = ""
        secondValue = ""

        ' secondValue is written even when the name is missing, so that field is then set to an
        ' empty string.
        If HasDefinedName("") Then
            SplitCellText("", firstValue, secondValue)
            row("") = firstValue
        End If

        row("") = secondValue

        row.EndEdit()

        ' A detached row is a new one and must be added to its table. If Add fails, the edit is
        ' cancelled and the error is reported or thrown.
        If (row.RowState And DataRowState.Detached) = DataRowState.Detached Then

            Try
                row.Table.Rows.Add(row)
            Catch ex As Exception

                row.CancelEdit()

                message = "" & _footerText & "" & ex.Message

                If Not silent Then
                    AppModule.ShowMessage(message, vbExclamation + vbOKOnly, AppModule.DefaultCaption)
                    Exit Sub
                Else
                    Throw New ApplicationException(message)
                End If

            End Try

        End If

        ' LoadRows commits the changes. On success the code cell is synced to the saved row's
        ' code. On failure all pending changes are rejected and Err.Description is reported.
        If importer.LoadRows() Then

            If Me("") <> row(_noteText) Then Me("") = row(_noteText)

            If silent Then Exit Sub

            ExcelExportHelper.RefreshListWindows(False)
            Exit Sub

        ElseIf silent Then

            importer.RejectChangesAndClear()
            Throw New Exception(Err.Description)

        Else

            importer.RejectChangesAndClear()
            AppModule.ShowMessage("" & _footerText & "" & Err.Description, vbExclamation + vbOKOnly, AppModule.DefaultCaption)
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' This acts only when _exportMode is 0 and the ColumnName cell names an existing record.
    ''' </summary>
    Public Sub ApplyPageChanges()

        Dim value As String
        Dim message As String

        If _exportMode = 0 Then

            value = CStr(Me(ColumnName))
            message = _tr.Message

            If value Is Nothing OrElse value = "" Then

                AppModule.ShowMessage(message, vbInformation + vbOKOnly, AppModule.DefaultCaption)
                Exit Sub

            End If

            Dim row As TypedDataRow = Nothing

            Try
                Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options
                ' A lookup exception is swallowed, so it ends in the same not-found message as a
                ' missing row.
                row = importer.LookupRecord(importer._q1, value)
            Catch ex As Exception

            End Try

            If row Is Nothing Then

                AppModule.ShowMessage(message, vbExclamation + vbOKOnly, AppModule.DefaultCaption)
                Exit Sub

            End If

            ' The form is built only to ask CanApplyStage and is never shown; the record is
            ' written back to the sheet only when the stage is allowed.
            Using checkForm As New InvoiceEditForm(SessionId, _cacheKey, row)
                If checkForm.CanApplyStage(AppConstants._DT._x1) Then

                    WriteRecordToSheet(row, Nothing)

                End If
            End Using

        End If

    End Sub

    Public Sub RebuildPage()

        Dim value As String
        Dim message As String

        If _exportMode = 0 Then

            Dim row As TypedDataRow

            row = Nothing
            value = CStr(Me(ColumnName))
            message = _tr.Message

            If value Is Nothing OrElse value = "" Then

                AppModule.ShowMessage(message, vbExclamation + vbOKOnly, AppModule.DefaultCaption)
                Exit Sub

            End If

            Try

                Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options
                row = importer.LookupRecord(importer._q1, value)

                If row Is Nothing Then

                    AppModule.ShowMessage(message, vbExclamation + vbOKOnly, AppModule.DefaultCaption)
                    Exit Sub

                End If

                ' This does the same lookup as ApplyPageChanges but opens the form modally. Any
                ' exception goes to FormatErrorMessage instead of escaping.
                Using form As New InvoiceEditForm(SessionId, _cacheKey, row)
                    form.ShowDialog()
                End Using

            Catch ex As Exception

                AppModule.FormatErrorMessage(SessionId, ex, "", False)

            End Try

        End If

    End Sub

#End Region

End Class
