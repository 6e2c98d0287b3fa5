' Handles the invoice form's grid commands. An invoice body line is edited by using its LineId to
' look up the record through the table's report configuration and opening it in a modal item
' dialog. Afterwards, validity is rechecked and the grid's selection and scroll position are
' restored. Add, edit and delete commands on the custom field grid, and double-clicks on its data
' rows, all go to ExecuteRowAction with the current TableName and RowIndex.
Partial Class InvoiceEditForm
    Inherits DataEditForm

    Private Sub EditSelectedRecord(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditItemButton.Click
        Dim _AssetID As Long
        If CanEditDocument() Then
            If InvoiceBodyGrid.CurrentRow Is Nothing Then
                AppModule.ShowMessage("No row selected.", MsgBoxStyle.Information, AppModule.DefaultCaption)
                Exit Sub
            End If
            ' The LineId cell must hold a value convertible to Long, since it is the key passed to
            ' LookupRecord.
            _AssetID = CLng(InvoiceBodyGrid.CurrentRow.Cells("LineId").Value)
            ' The row index and first visible row are captured before the dialog opens so the
            ' Finally block can return the user to the same place.
            Dim _Position As Integer = InvoiceBodyGrid.CurrentRow.Index
            Dim _FirstDisplayed As Integer = InvoiceBodyGrid.FirstDisplayedScrollingRowIndex
            Try
                Dim _Importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options
                Dim _Data As TypedDataRow = _Importer.LookupRecord(_Importer.EntryKind, _AssetID)
                If _Data Is Nothing Then
                    AppModule.ShowMessage("Transfer Not Found " & CStr(_AssetID), MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    ' Exiting here still runs the Finally block, so validity and selection are
                    ' refreshed even when no record is found.
                    Exit Sub
                End If
                Call New InvoiceItemForm(EntryKind, TableName, _Data, Me).ShowDialog()
            Catch ex As Exception
                AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Finally
                IsRecordValid()
                ' With 10 rows, a _Position of 9 goes to the else branch, which selects row 9
                ' without restoring the scroll offset.
                If _Position < InvoiceBodyGrid.Rows.Count - 1 Then
                    InvoiceBodyGrid.Rows(_Position).Selected = True
                    InvoiceBodyGrid.CurrentCell = InvoiceBodyGrid.Rows(_Position).Cells(0)
                    InvoiceBodyGrid.FirstDisplayedScrollingRowIndex = _FirstDisplayed
                Else
                    InvoiceBodyGrid.Rows(InvoiceBodyGrid.Rows.Count - 1).Selected = True
                    InvoiceBodyGrid.CurrentCell = InvoiceBodyGrid.Rows(InvoiceBodyGrid.Rows.Count - 1).Cells(0)
                End If
            End Try
        End If
    End Sub

    Private Sub OnCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFieldGrid.CellDoubleClick
        ' A RowIndex of -1 is the column header, so double-clicks on the header are ignored.
        If e.RowIndex <> -1 Then
            If CustomFieldGrid.CurrentRow IsNot Nothing Then
                ExecuteEditCommand(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub ClearCellValue(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFieldGrid.CellEndEdit
        ' Clears any validation error shown on the row once editing of its cell ends.
        CustomFieldGrid.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub

    Private Sub ExecuteAddCommand(ByVal sender As Object, ByVal e As System.EventArgs)
        ExecuteRowAction(AppConstants.EditAction.Add, TableName, RowIndex, CustomFieldGrid)
    End Sub

    Private Sub ExecuteEditCommand(ByVal sender As Object, ByVal e As System.EventArgs)
        ExecuteRowAction(AppConstants.EditAction.Edit, TableName, RowIndex, CustomFieldGrid)
    End Sub

    Private Sub ExecuteDeleteCommand(ByVal sender As Object, ByVal e As System.EventArgs)
        ExecuteRowAction(AppConstants.EditAction.Delete, TableName, RowIndex, CustomFieldGrid)
    End Sub

    Private Sub ForwardCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        EditSelectedRecord(Nothing, Nothing)
    End Sub

    Private Sub HandleEmptyEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class
