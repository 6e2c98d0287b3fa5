' Saves and edits an invoice record bound to the form. CanClose validates the header fields,
' copies them into BoundRecord between BeginEdit and EndEdit, and then calls LoadRows on the
' ReportConfigs(TableName) importer; the result of LoadRows decides whether the form may close.
' The status combo, the delete-line button and the add-payment button act on the same BoundRecord
' and the same ReportConfigs entry, and each of them calls IsRecordValid afterwards. Option
' Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

Imports ExcelApi

Partial Class InvoiceEditForm

    Inherits DataEditForm

    ''' <summary>
    ''' Runs its checks in stages: a customer-change check, reading the Type, validation, copying
    ''' the fields, and committing the row. If any stage throws, the error is reported and the
    ''' function returns False, so the form stays open.
    ''' </summary>
    Friend Overloads Overrides Function CanClose() As Boolean
        Dim clBook As Object = DBNull.Value
        Dim expBook As Object = DBNull.Value
        Dim est As Boolean
        Dim Con As Short

        Dim ConOrden1, ConOrden2 As String
        ConOrden1 = "" : ConOrden2 = ""

        Try

            If Not IsAttached Then
                ' Applies to a row that has an Original version. If its CustomerId now differs
                ' from the original, the rows are reloaded, IsRecordValid runs only when the form
                ' is visible, and True is returned before any form field below is copied. Because
                ' of Option Compare Text, a change only in letter case does not count as a
                ' difference here.
                If BoundRecord.HasVersion(DataRowVersion.Original) AndAlso BoundRecord("CustomerId") <> BoundRecord("CustomerId", DataRowVersion.Original) Then

                    Try

                        If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                            If Visible Then
                                IsRecordValid()
                            End If
                        End If

                        Return True

                    Catch ex As Exception

                        AppModule.ShowMessage("Error en el Combo Cliente y Domicilio de Entrega" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)

                        Return False

                    End Try

                End If
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try

            ' Con controls how much of the record can be written. When IsAttached is set, Con is
            ' 0. Otherwise Con takes the Type column, so a Type of 2 means only Notes is written
            ' later. A DBNull Type makes CShort fail, and the function returns False.
            If IsAttached Then
                Con = 0
            Else
                Con = CShort(BoundRecord("Type"))
            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try


        Try

            ' CustomerId is checked before CustomerName, so when both are blank only the id box
            ' gets focus. The check on the invoice id runs only when IsAttached is False.
            If Con = 0 Then

                ConOrden2 = Trim(CustomerNameTextBox.Text)
                clBook = InvoiceDatePicker.Value
                If ShipDatePicker.Checked Then
                    expBook = ShipDatePicker.Value
                Else
                    expBook = DBNull.Value
                End If

                ConOrden1 = Trim(CustomerIdTextBox.Text)

                If ConOrden1 = "" Then
                    AppModule.ShowMessage("Los datos de Estilo", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    CustomerIdTextBox.Focus()

                    Return False
                ElseIf ConOrden2 = "" Then
                    AppModule.ShowMessage("Los datos de Estilo Puro", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    CustomerNameTextBox.Focus()

                    Return False
                End If

                ' The trimmed id is written back to the text box. Because of this, an id made only
                ' of spaces fails the length check, and the value stored as InvoiceId is also
                ' trimmed.
                IdTextBox.Text = Trim(IdTextBox.Text)

                If Not IsAttached Then
                    If Len(IdTextBox.Text) < 1 Then
                        AppModule.ShowMessage("Error al intentar leer el EstiloGrueso.txt", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        IdTextBox.Focus()

                        Return False
                    End If
                End If

            End If

            BoundRecord.BeginEdit()

        Catch ex As Exception
            BoundRecord.CancelEdit()
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try

            ' For a Type 0 record, every header field comes from the form, and CompanyCode comes
            ' from a fixed constant. ShipDate is DBNull when its picker is unchecked. A record of
            ' any other Type only takes a new Notes value.
            If Con = 0 Then
                BoundRecord("CompanyCode") = AppConstants._7DA._kg
                BoundRecord("InvoiceId") = Trim(IdTextBox.Text)
                BoundRecord("InvoiceDate") = clBook
                BoundRecord("ShipDate") = expBook
                BoundRecord("SalesRepName") = SalesRepNameCombo.Text
                BoundRecord("PaymentTerm") = PaymentTermCombo.Text
                BoundRecord("DueDate") = DueDateTextBox.Text
                BoundRecord("ShipVia") = ShipViaCombo.Text
                BoundRecord("OrderId") = OrderIdTextBox.Text
                BoundRecord("CustomerId") = ConOrden1
                BoundRecord("CustomerName") = ConOrden2
                BoundRecord("CustomerAddress") = CustomerAddressTextBox.Text
                BoundRecord("CustomerCityState") = CustomerCityStateTextBox.Text
                BoundRecord("CustomerZip") = CustomerZipTextBox.Text
                BoundRecord("CustomerCountry") = CustomerCountryTextBox.Text
                BoundRecord("CustomerEmail") = CustomerEmailTextBox.Text
                BoundRecord("CustomerPhone") = CustomerPhoneTextBox.Text
                BoundRecord("ShipName") = ShipNameTextBox.Text
                BoundRecord("ShipAddress") = ShipAddressTextBox.Text
                BoundRecord("ShipCityState") = ShipCityStateTextBox.Text
                BoundRecord("ShipZip") = ShipZipTextBox.Text
                BoundRecord("ShipCountry") = ShipCountryTextBox.Text
                BoundRecord("ShipContact") = ShipContactTextBox.Text
                BoundRecord("Notes") = NotesTextBox.Text
            Else
                BoundRecord("Notes") = NotesTextBox.Text
            End If


        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try

            If IsAttached Then
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            BoundRecord.EndEdit()

            ' The row is added to its table only when IsAttached is set; otherwise EndEdit commits
            ' it in place. est is True for a row with no Original version or with a changed
            ' customer, and only those rows get IsRecordValid after a successful LoadRows.
            If Not BoundRecord.HasVersion(DataRowVersion.Original) OrElse BoundRecord("CustomerId", DataRowVersion.Original) <> BoundRecord("CustomerId") Then
                est = True
            End If

            Dim abcd As Boolean = ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()

            If abcd Then
                If est Then
                    IsRecordValid()
                End If
            End If

            ' The result of LoadRows is returned as is, so a failed reload keeps the form open
            ' even though EndEdit has already committed the row.
            Return abcd

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The current status is not stored anywhere; it is worked out from the text of StatusLabel.
    ''' Text matching SummaryLabels(0) gives 0, SummaryLabels(1) gives 1, and anything else gives 2.
    ''' Example: the label equals SummaryLabels(1) and index 2 is chosen, so StatusTwo becomes 2.
    ''' Picking the index that is already shown does nothing.
    ''' </summary>
    Private Sub OnPositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StatusTwoCombo.SelectionChangeCommitted

        Dim currentStatus, newStatus As Short
        Dim importer As ColumnMetadataImporter

        Try

            If StrComp(StatusLabel.Text, ExcelExportHelper.SummaryLabels(0), CompareMethod.Text) = 0 Then
                currentStatus = 0
            ElseIf StrComp(StatusLabel.Text, ExcelExportHelper.SummaryLabels(1), CompareMethod.Text) = 0 Then
                currentStatus = 1
            Else
                currentStatus = 2
            End If

            newStatus = CShort(StatusTwoCombo.SelectedIndex)

            If newStatus = currentStatus Then Return

            importer = ExcelExportHelper.ReportConfigs(TableName).Options
            ' If writing the column fails, the importer's pending changes are rejected, and the
            ' combo keeps the user's choice.
            Try

                BoundRecord("StatusTwo") = newStatus

            Catch ex As Exception
                AppModule.ShowMessage("No se pudo cambiar el estado" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                importer.RejectChangesAndClear()
                Return
            End Try


            ' Errors in the follow-up refresh are swallowed here. If they reached the outer
            ' handler, it would reset the combo even though the status was already stored.
            importer.LoadRows()
            Try
                IsRecordValid()
                ExcelExportHelper.RefreshListWindows(False)
            Catch ex As Exception
            End Try
            Return


        Catch ex As Exception
            AppModule.ShowMessage("Error al cambiar el estado" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            StatusTwoCombo.SelectedIndex = currentStatus
        End Try

    End Sub

    Private Sub OnIdle(ByVal sender As Object, ByVal e As EventArgs)


    End Sub


    ''' <summary>
    ''' Deletes the selected invoice line. All the guards run before anything changes: the invoice
    ''' is saved (InvoiceId not negative), a line is selected, its Amount is numeric (otherwise the
    ''' method returns silently), Balance minus Amount is not below zero, the Type is 0, and the
    ''' user confirms. Example: a Balance of 100 with an Amount of 150 gives -50, so the delete is
    ''' refused.
    ''' </summary>
    Private Sub OnRecordChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteItemButton.Click

        Dim screenUpdating As Boolean
        Dim rowId As Integer
        Dim amount As Object
        Dim Con As Short
        Dim actu As Boolean
        Dim sheet As ComInteropHelpers
        Dim row As TypedDataRow
        Dim importer As ColumnMetadataImporter = Nothing

        Try

            If BoundRecord("InvoiceId") < 0 Then
                AppModule.ShowMessage("Primero guarde el documento.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return
            End If

            If InvoiceBodyGrid.CurrentRow Is Nothing Then
                AppModule.ShowMessage("Seleccione un renglón.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return
            End If

            rowId = InvoiceBodyGrid.CurrentRow.Index
            importer = ExcelExportHelper.ReportConfigs(TableName).Options

            Dim lineId As Integer = CInt(InvoiceBodyGrid.CurrentRow.Cells("LineId").Value)
            amount = InvoiceBodyGrid.CurrentRow.Cells("Amount").Value

            If Not IsNumeric(amount) Then
                Return
            End If

            If BoundRecord("Balance") - amount < 0 Then
                AppModule.ShowMessage("El saldo no puede quedar negativo.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return
            End If

            Con = CShort(BoundRecord("Type"))

            If Con <> 0 Then
                AppModule.ShowMessage("El documento no admite cambios: " & IIf(Con = 1, "cancelado", "cerrado"), MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return
            End If

            If AppModule.ShowMessage("¿Eliminar el renglón seleccionado de " & AppModule.DefaultCaption & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
                Return
            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return
        End Try

        Try
            Cursor = Cursors.WaitCursor

            row = CType(CType(CType(InvoiceBodyGrid.DataSource, BindingSource).Current, DataRowView).Row, TypedDataRow)

            ' Excel screen updating is switched off only if it was on, and screenUpdating records
            ' this. Finally then re-enables it only in that case, including after the early return
            ' when no row is found.
            screenUpdating = ExcelExportHelper.ExcelApplication.ScreenUpdating
            If screenUpdating Then
                ExcelExportHelper.ExcelApplication.ScreenUpdating = False
            End If

            If row Is Nothing Then
                AppModule.ShowMessage("No hay renglón seleccionado.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Return
            End If

            row.Delete()

            ' Sheet slot 0 is rewritten from the record and the line view, then saved, then its
            ' data is written. Each step runs only if the previous one returned True, and the list
            ' windows are refreshed only if all three succeed.
            sheet = ExcelExportHelper.ReportConfigs(TableName).GetSlot(0)
            actu = sheet.WriteRecordToSheet(BoundRecord, CType(CType(InvoiceBodyGrid.DataSource, BindingSource).DataSource, DataView))

            If actu Then
                actu = sheet.SaveRecord(True)
            End If

            If actu Then
                sheet.WriteSheetData()
            End If

            sheet = Nothing

            If actu Then
                ExcelExportHelper.RefreshListWindows(False)
            End If

        Catch ex As Exception
            ' importer is always assigned by the first block before control can reach this point.
            importer.RejectChangesAndClear()
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        Finally
            Cursor = Cursors.Default

            If screenUpdating Then
                ExcelExportHelper.ExcelApplication.ScreenUpdating = True
            End If

            NeedsCommit()
            IsRecordValid()

            ' Reselects a row near the deleted line. If rowId is below the last index, the same
            ' index is chosen, which now holds the line that followed. Otherwise the last row is
            ' chosen. Example: if 4 rows remain after deleting index 4, 4 is not below 3, so row 3
            ' is selected.
            If rowId < InvoiceBodyGrid.Rows.Count - 1 Then
                InvoiceBodyGrid.CurrentCell = InvoiceBodyGrid(0, rowId)
            ElseIf InvoiceBodyGrid.Rows.Count > 0 Then
                InvoiceBodyGrid.CurrentCell = InvoiceBodyGrid(0, InvoiceBodyGrid.Rows.Count - 1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates a payment record through LookupRecord on the payment column with key -1, links it to
    ''' this invoice through InvoiceId, and opens it in a modal PaymentForm. IsRecordValid runs in
    ''' Finally, so it runs after the dialog closes and also after an error.
    ''' </summary>
    Private Sub OnAddClicked(ByVal sender As Object, ByVal e As EventArgs) Handles AddPaymentButton.Click


        If CanEditDocument() Then
            Try
                Dim corb As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options

                Dim oRP As TypedDataRow = corb.LookupRecord(corb.PaymentColumn, -1)


                oRP("InvoiceId") = BoundRecord("InvoiceId")
                Call New PaymentForm(EntryKind, TableName, oRP).ShowDialog()


            Catch ex As Exception
                AppModule.ShowMessage("No se pudo agregar el pago" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Finally
                IsRecordValid()
            End Try

        End If


    End Sub

    ''' <summary>
    ''' May this invoice's lines and payments be changed? Only a saved invoice of Type 0; the
    ''' reason is shown otherwise.
    ''' </summary>
    Private Function CanEditDocument() As Boolean
        Dim Con As Short

        Try
            ' IsAttached is treated as the unsaved state here, in line with CanClose, which adds
            ' the row to its table only when IsAttached is set.
            If IsAttached Then
                AppModule.ShowMessage("Primero guarde el documento.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return False
            End If

            Con = CShort(BoundRecord("Type"))

            If Con <> 0 Then
                AppModule.ShowMessage("El documento no admite cambios: " & IIf(Con = 1, "cancelado", "cerrado"), MsgBoxStyle.Exclamation, AppModule.DefaultCaption) : Return False
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Return True
    End Function

End Class
