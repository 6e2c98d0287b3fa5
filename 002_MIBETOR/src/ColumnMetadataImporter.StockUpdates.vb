' Keeps location stock figures in step with edits to data rows. HandleRowChanged runs after a row
' is added, changed or deleted: it posts quantity changes through UpdateRecord and AddRecord, then
' applies, clears or marks related item value rows. HandleRowChanging runs before the change: it
' pushes signed quantity and total differences into the matching ITEMS record. Both handlers wrap
' their work in SuspendRowEvents and ResumeRowEvents, and report failures through the row's
' RowError rather than throwing. Because of Option Compare Text, the = and <> string comparisons
' in this file, including the STATUS checks, ignore case.
Option Compare Text

Partial Friend Class ColumnMetadataImporter
    Private _batchId As Integer
    Private _batchIndex As Integer

    ''' <summary>
    ''' Reacts after a row has been added, changed or deleted. The event action picks the branch,
    ''' and each branch ends early on its first failure, leaving a message in RowError.
    ''' </summary>
    Private Sub HandleRowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        Dim quantity As Decimal
        Dim scalarValue As Decimal
        Dim locationId As String
        Dim row As TypedDataRow
        Dim itemId As String
        Dim oldLocationId As String
        Dim newLocationId As String
        Dim oldQuantity As Decimal
        Dim newQuantity As Decimal
        Dim oldAdjustQuantity As Decimal
        Dim newAdjustQuantity As Decimal
        Dim scalarTotal As Decimal
        Dim decimalValue As Decimal
        Dim ok As Boolean

        ' Only these three actions are handled; any other action, such as Commit or Rollback,
        ' passes through untouched.
        If e.Action = DataRowAction.Change OrElse e.Action = DataRowAction.Add OrElse e.Action = DataRowAction.Delete Then
            row = CType(e.Row, TypedDataRow)
            ok = True
            ' Row events stay suspended for the whole body. The Finally resumes them on every exit
            ' path, including each early Return.
            SuspendRowEvents()
            Try
                Select Case e.Action
                    Case DataRowAction.Delete
                        ' A deleted row only has its Original values, so every field here is read
                        ' from that version. Rows whose original STATUS equals _jW are skipped
                        ' entirely.
                        If row("STATUS", DataRowVersion.Original) <> AppConstants.MissingValues._jW Then
                            quantity = CDec(row("QTY", DataRowVersion.Original))
                            locationId = CStr(row("LOCATION_ID", DataRowVersion.Original))
                            itemId = CStr(row("ITEM_ID", DataRowVersion.Original))
                            ' The sign of QTY picks the form of the stock update.
                            If quantity >= 0 Then
                                scalarValue = QueryScalarDecimal(itemId)
                                decimalValue = QueryDecimalValue(itemId)
                                ' Example: PICKED_QTY 3, scalar 10, decimal 4 gives
                                ' UpdateRecord(location, -3, 6).
                                ok = UpdateRecord(locationId, -1 * row("PICKED_QTY", DataRowVersion.Original), scalarValue - decimalValue)
                            Else
                                ok = UpdateRecord(locationId, 0, quantity)
                            End If
                            If Not ok Then
                                row.RowError = "Unable to update stock for the location."
                                Return
                            End If

                            ' Each detail value is restored through TrySetValue, and its view row
                            ' is deleted only after that succeeds. A failure stops the loop, so
                            ' later detail rows remain.
                            For Each view As DataRowView In QueryView(_IS, "SELECT_ITEM_DETAILS " & ExcelExportHelper.FormatCellValue(itemId, 0, _mode = AppConstants.StorageMode._MF, False), "ITEM_DETAILS", True, True)
                                If TrySetValue(CStr(view("VALUE_KEY")), view("VALUE")) Then
                                    view.Row.Delete()
                                Else
                                    row.RowError = CStr("Unable to reset value " & view("VALUE_KEY"))
                                    Return
                                End If
                            Next

                            ' Link rows are deleted without any per-row check.
                            For Each view As DataRowView In QueryView(PaymentColumn, "SELECT_ITEM_LINKS " & ExcelExportHelper.FormatCellValue(itemId, 0, _mode = AppConstants.StorageMode._MF, False), "ITEM_LINKS", True, True)
                                view.Row.Delete()
                            Next
                        End If

                    Case DataRowAction.Change
                        ' A change is acted on only when an Original version exists and the
                        ' original STATUS is not _jW. Once a row has that status, later edits post
                        ' nothing.
                        If Not row.HasVersion(DataRowVersion.Original) Then Return
                        If row("STATUS", DataRowVersion.Original) = AppConstants.MissingValues._jW Then Return

                        ' A change into the _jW status mirrors the delete path but reads current
                        ' values.
                        If row("STATUS") = AppConstants.MissingValues._jW Then
                            quantity = CDec(row("QTY"))
                            locationId = CStr(row("LOCATION_ID"))
                            itemId = CStr(row("ITEM_ID"))
                            If quantity >= 0 Then
                                scalarValue = QueryScalarDecimal(itemId)
                                decimalValue = QueryDecimalValue(itemId)
                                ok = UpdateRecord(locationId, -1 * row("PICKED_QTY"), scalarValue - decimalValue)
                            Else
                                ok = UpdateRecord(locationId, 0, quantity)
                            End If
                            If Not ok Then
                                row.RowError = "Unable to update stock for the location."
                                Return
                            End If

                            ' Unlike the delete path, these value rows are applied but kept.
                            For Each view As DataRowView In QueryView(_batchId, "SELECT_ITEM_VALUES " & ExcelExportHelper.FormatCellValue(itemId, 0, _mode = AppConstants.StorageMode._MF, False), "ITEM_VALUES", True, True)
                                ok = TrySetValue(CStr(view("VALUE_KEY")), view("VALUE"))
                                If Not ok Then
                                    row.RowError = CStr("Unable to set value " & view("VALUE_KEY"))
                                    Return
                                End If
                            Next

                            ' The rows returned by the ITEM_DETAILS query are marked PROCESSED
                            ' rather than deleted.
                            For Each view As DataRowView In QueryView(_batchIndex, "SELECT_ITEM_DETAILS " & ExcelExportHelper.FormatCellValue(itemId, 0, _mode = AppConstants.StorageMode._MF, False), "ITEM_VALUES", True, True)
                                view("PROCESSED") = 1
                            Next
                            ' The Return skips the adjustment and location handling below.
                            Return
                        End If

                        itemId = CStr(row("ITEM_ID"))
                        oldAdjustQuantity = CDec(row("ADJUST_QTY", DataRowVersion.Original))
                        newAdjustQuantity = CDec(row("ADJUST_QTY"))
                        ' Only the difference is posted. For example, ADJUST_QTY going from 2 to 5
                        ' calls AddRecord(3, itemId).
                        If oldAdjustQuantity <> newAdjustQuantity Then
                            Try
                                AddRecord(newAdjustQuantity - oldAdjustQuantity, itemId)
                            Catch ex As Exception
                                row.RowError = ex.Message
                                Return
                            End Try
                        End If

                        oldLocationId = CStr(row("LOCATION_ID", DataRowVersion.Original))
                        newLocationId = CStr(row("LOCATION_ID"))
                        oldQuantity = CDec(row("QTY", DataRowVersion.Original))
                        newQuantity = CDec(row("QTY"))
                        ' This is a text comparison, so ids that differ only in case count as the
                        ' same location.
                        If StrComp(oldLocationId, newLocationId, CompareMethod.Text) <> 0 Then
                            scalarTotal = QueryScalarDecimal(itemId)
                            ' And, not AndAlso, is used, so both updates run even when the first
                            ' fails. scalarTotal is taken from the old location and given to the
                            ' new one with opposite signs.
                            If Not (UpdateRecord(newLocationId, newQuantity, -1 * scalarTotal) And UpdateRecord(oldLocationId, -1 * oldQuantity, scalarTotal)) Then
                                row.RowError = "Unable to move stock to " & newLocationId & " from " & oldLocationId
                                Return
                            End If
                        Else
                            ' Example: QTY going from 5 to 8 at the same location calls
                            ' UpdateRecord(location, 3, 0). An unchanged quantity posts nothing.
                            If oldQuantity = newQuantity Then Return
                            If UpdateRecord(newLocationId, newQuantity - oldQuantity, 0) Then Return
                            row.RowError = "Unable to update stock at " & newLocationId
                            Return
                        End If

                    Case DataRowAction.Add
                        locationId = CStr(row("LOCATION_ID"))
                        ' A non-negative QTY is added as stock, and any non-zero ADJUST_QTY is
                        ' then posted in full.
                        If row("QTY") >= 0 Then
                            ok = UpdateRecord(locationId, row("QTY"), 0)
                            newAdjustQuantity = CDec(row("ADJUST_QTY"))
                            If newAdjustQuantity <> 0 Then
                                Try
                                    ' An AddRecord failure sets RowError but does not stop the
                                    ' branch. ok reflects only UpdateRecord.
                                    AddRecord(newAdjustQuantity, CStr(row("ITEM_ID")))
                                Catch ex As Exception
                                    row.RowError = ex.Message
                                End Try
                            End If
                        Else
                            ' A negative QTY is negated, so the second amount is positive. For
                            ' example, -2 becomes UpdateRecord(location, 0, 2).
                            ok = UpdateRecord(locationId, 0, -1 * row("QTY"))
                        End If
                        If Not ok Then
                            row.RowError = "Unable to add stock at the location."
                            Return
                        End If
                End Select
            Catch ex As Exception
                row.RowError = ex.Message
            Finally
                ResumeRowEvents()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reacts before a row is added, changed or deleted. It works out a signed quantity and a total
    ''' difference, then applies both to the row's ITEMS record and its location.
    ''' </summary>
    Private Sub HandleRowChanging(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        Dim quantity As Decimal
        ' sign is -1 to reverse the row's amounts, 1 to apply them, and 0 to do nothing.
        Dim sign As Short
        Dim row As TypedDataRow
        Dim difference As Decimal
        Dim source As String
        Dim record As TypedDataRow
        Dim action As DataRowAction
        Dim isSuffix As Boolean

        If e.Action = DataRowAction.Add OrElse e.Action = DataRowAction.Change OrElse e.Action = DataRowAction.Delete Then
            row = CType(e.Row, TypedDataRow)
            sign = 0
            SuspendRowEvents()
            Try
                action = e.Action
                If action = DataRowAction.Delete Then
                    ' Rows already voided (VOID_FLAG 1) are ignored on delete, since their amounts
                    ' were reversed when they were voided.
                    If row("VOID_FLAG", DataRowVersion.Original) <> 1 Then
                        quantity = CDec(row("QTY", DataRowVersion.Original))
                        difference = CDec(row("TOTAL_QTY", DataRowVersion.Original) - quantity)
                        sign = -1
                    End If
                ElseIf action = DataRowAction.Change Then
                    If Not row.HasVersion(DataRowVersion.Original) Then Return
                    ' Voiding a row (VOID_FLAG going from 0 to 1) reverses its full amounts, the
                    ' same way a delete does.
                    If row("VOID_FLAG") = 1 And row("VOID_FLAG", DataRowVersion.Original) = 0 Then
                        quantity = CDec(row("QTY"))
                        difference = CDec(row("TOTAL_QTY") - quantity)
                        sign = -1
                    ElseIf Not (row("VOID_FLAG", DataRowVersion.Original) = 1) Then
                        quantity = CDec(row("QTY") - row("QTY", DataRowVersion.Original))
                        difference = CDec(row("TOTAL_QTY") - row("TOTAL_QTY", DataRowVersion.Original) - quantity)
                        If quantity <> 0 Or difference <> 0 Then
                            sign = 1
                        End If
                    Else
                        ' A row that was already voided before this change posts nothing.
                        sign = 0
                    End If
                ElseIf action = DataRowAction.Add Then
                    quantity = CDec(row("QTY"))
                    difference = CDec(row("TOTAL_QTY") - quantity)
                    sign = 1
                End If

                If sign <> 0 Then
                    If e.Action <> DataRowAction.Delete Then
                        record = LookupRecord("ITEMS", row("ITEM_ID"))
                    Else
                        ' On delete, the ITEM_ID is read from the Original version.
                        record = LookupRecord("ITEMS", row("ITEM_ID", DataRowVersion.Original))
                    End If

                    ' If no ITEMS record matches, nothing is posted and no error is set.
                    If record IsNot Nothing Then
                        If FillRowFields(record, quantity * sign) Then
                            If e.Action <> DataRowAction.Delete Then
                                source = CStr(row("SOURCE"))
                            Else
                                source = CStr(row("SOURCE", DataRowVersion.Original))
                            End If
                            isSuffix = StrComp(source, AppModule.CommandSuffix, CompareMethod.Text) = 0
                            ' For an added row with QTY 4 and TOTAL_QTY 10 (difference 6), this
                            ' calls UpdateRecord(location, -4, 6), or (location, -4, 2) when
                            ' SOURCE matches CommandSuffix. Deleting the same row flips every
                            ' sign.
                            If Not UpdateRecord(CStr(record("LOCATION_ID")), -1 * sign * quantity, IIf(isSuffix, 1, 0) * -1 * sign * quantity + sign * difference) Then
                                row.RowError = CStr("Unable to update stock for item " & record("ITEM_ID"))
                            End If
                        Else
                            row.RowError = CStr("Unable to update item " & record("ITEM_ID"))
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception is recorded in RowError instead of propagating to the caller.
                row.RowError = ex.Message
            Finally
                ResumeRowEvents()
            End Try
        End If
    End Sub
End Class
