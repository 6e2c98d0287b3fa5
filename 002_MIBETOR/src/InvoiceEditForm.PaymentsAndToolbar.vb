' Handles the payment buttons, the toolbar stages and the display of one invoice record on the
' edit form. Each payment handler gets the table's ColumnMetadataImporter from
' ExcelExportHelper.ReportConfigs(TableName) and looks up a row by id. It then adds, deletes or
' changes that row, and calls LoadRows and RefreshListWindows. IsRecordValid then rereads
' BoundRecord into the controls and requeries the line and payment views. CanApplyStage maps a
' toolbar stage number to an export, close, status, print, delete, save, add or report action.
' Option Compare Text makes plain string comparisons in this file ignore case.
Option Compare Text

Partial Friend Class InvoiceEditForm
    Inherits DataEditForm

    ''' <summary>
    ''' Pays the invoice from the customer's available credit and records the result as a new
    ''' payment row. The customer row is found through the importer, the dialog confirms an amount,
    ''' and a row obtained for id -1 is filled, added to its table and reloaded.
    ''' </summary>
    Private Sub CreatePayment(sender As Object, e As EventArgs) Handles ApplyCreditButton.Click
        Dim customerRecord As TypedDataRow
        Dim paymentForm As DataEditForm
        Dim importer As ColumnMetadataImporter
        Dim available As Decimal, outstanding As Decimal, amount As Decimal
        Dim customerName As String, docNumber As String
        Dim paymentDate As DateTime
        Dim saved As Boolean
        Dim reference As String = ""
        ' saved stays False unless LoadRows returns True, so the Finally block redisplays and
        ' refreshes only after that call succeeds. An exception or any early Return leaves the
        ' form as it was.
        saved = False

        Try
            ' A Return inside Try still runs Finally, but with saved False it does nothing there.
            If Not CanEditDocument() Then Return

            importer = ExcelExportHelper.ReportConfigs(TableName).Options
            docNumber = CStr(BoundRecord(""))
            ' The customer row is found in column _c1, keyed on this invoice's document number. If
            ' no row is found, the handler returns silently.
            customerRecord = importer.LookupRecord(importer._c1, docNumber)
            If customerRecord Is Nothing Then Return

            ' The CustomerForm is built but never displayed. Only its BoundRecord is read, for the
            ' name and the available credit.
            Dim customer As New CustomerForm(EntryKind, TableName, customerRecord)
            customerName = CStr(customer.BoundRecord(""))
            available = CDec(customer.BoundRecord(""))
            ' Zero or negative credit stops with a warning before the dialog opens.
            If available <= 0 Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Return
            End If

            outstanding = CDec(BoundRecord(""))
            ' The default amount is the smaller of outstanding and available. For example, with
            ' 500 outstanding and 300 available, 300 is offered. With 200 outstanding and 300
            ' available, 200 is offered.
            amount = outstanding
            If amount > available Then
                amount = available
            End If

            paymentDate = Now.Date
            ' The dialog's return value replaces amount, and a return of 0 cancels with nothing
            ' written. paymentDate and reference are written to the row below with whatever values
            ' they hold after this call.
            amount = New PaymentDialog().ShowPayment(docNumber, customerName, available, CStr(BoundRecord("")), outstanding, amount, paymentDate, reference)
            If amount = 0 Then Return

            ' The row returned for id -1 backs the new PaymentForm. After it is filled, it is
            ' passed to Rows.Add of its own Table.
            customerRecord = importer.LookupRecord(importer.PaymentColumn, -1)
            paymentForm = New PaymentForm(EntryKind, TableName, customerRecord)
            ' BeginEdit and EndEdit group the column writes into one edit of the row. amount is
            ' stored in two different columns.
            paymentForm.BoundRecord.BeginEdit()
            paymentForm.BoundRecord("") = amount
            paymentForm.BoundRecord("") = 0
            paymentForm.BoundRecord("") = reference
            paymentForm.BoundRecord("") = ""
            paymentForm.BoundRecord("") = BoundRecord("")
            ' CommandSuffix marks rows added here. EditPayment refuses to open a row whose checked
            ' field holds this value.
            paymentForm.BoundRecord("") = AppModule.CommandSuffix
            paymentForm.BoundRecord("") = amount
            paymentForm.BoundRecord("") = Now.Date
            paymentForm.BoundRecord("") = paymentDate
            paymentForm.BoundRecord.EndEdit()
            paymentForm.BoundRecord.Table.Rows.Add(paymentForm.BoundRecord)

            ' The reload result decides whether the Finally block redisplays and refreshes.
            saved = ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()

        Catch ex As Exception
            ' Errors are reported through FormatErrorMessage, and saved stays False.
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        Finally
            If saved Then
                IsRecordValid()
                ExcelExportHelper.RefreshListWindows(False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the payment under the grid's current row. Nothing happens when no row is current. A
    ''' row that can't be found by id gives a warning. Because the Return is inside Try, Finally
    ''' still redisplays the record in every case.
    ''' </summary>
    Private Sub DeletePayment(sender As Object, e As EventArgs) Handles DeletePaymentButton.Click
        Dim record As TypedDataRow

        If PaymentGrid.CurrentRow IsNot Nothing Then
            Try
                Dim paymentId As Long = CLng(PaymentGrid.CurrentRow.Cells("").Value)
                Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options

                record = importer.LookupRecord("", paymentId)
                If record Is Nothing Then
                    AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Return
                End If

                ' The row is deleted first, and LoadRows then reloads the rows so the grids and
                ' list windows reflect the removal.
                record.Delete()
                importer.LoadRows()
                ExcelExportHelper.RefreshListWindows(False)

            Catch ex As Exception
                AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Finally
                IsRecordValid()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected payment in a modal PaymentForm, but only when CanEditDocument allows it
    ''' and a grid row is current.
    ''' </summary>
    Private Sub EditPayment(sender As Object, e As EventArgs) Handles EditPaymentButton.Click
        Dim paymentId As Long
        Dim record As TypedDataRow

        If CanEditDocument() Then
            If PaymentGrid.CurrentRow Is Nothing Then
                AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
                Return
            End If

            paymentId = CLng(PaymentGrid.CurrentRow.Cells("").Value)
            record = ExcelExportHelper.ReportConfigs(TableName).Options.LookupRecord("", paymentId)
            If record Is Nothing Then Return

            ' The compare ignores case. A row holding AppModule.CommandSuffix, the value
            ' CreatePayment stores, is refused with a warning.
            If StrComp(CStr(record("")), AppModule.CommandSuffix, CompareMethod.Text) = 0 Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                record = Nothing
                Return
            End If

            Try
                ' Using disposes the dialog once it closes. Finally then redisplays the record, so
                ' changes made in the dialog show up here.
                Using editForm As New PaymentForm(EntryKind, TableName, record)
                    editForm.ShowDialog()
                End Using
                Return
            Catch ex As Exception
                AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                Return
            Finally
                IsRecordValid()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets a field on the selected payment to 1, reloads and refreshes. An empty grid returns
    ''' silently, while rows with none current give a warning.
    ''' </summary>
    Private Sub ConfirmPayment(sender As Object, e As EventArgs) Handles VoidPaymentButton.Click
        Dim record As TypedDataRow
        Dim paymentId As Long

        If CanEditDocument() Then
            If PaymentGrid.Rows.Count < 1 Then Return

            If PaymentGrid.CurrentRow Is Nothing Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Return
            End If

            paymentId = CLng(PaymentGrid.CurrentRow.Cells("").Value)
            record = ExcelExportHelper.ReportConfigs(TableName).Options.LookupRecord("", paymentId)
            If record Is Nothing Then Return

            Try
                ' The write happens inside Try, so a failure is shown with its message, and
                ' Finally still redisplays the record.
                record("") = 1
                ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()
                ExcelExportHelper.RefreshListWindows(False)
                Return
            Catch ex As Exception
                AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Return
            Finally
                IsRecordValid()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs the toolbar action for the given stage. It returns False only when stage 4, 6 or 10 is
    ''' refused or the user answers No. Every other path, including caught errors and unlisted stage
    ''' numbers, returns True.
    ''' </summary>
    Friend Overrides Function CanApplyStage(stage As Integer) As Boolean
        Dim docNumber As String = Nothing, partyName As String = Nothing
        Dim isDone As Boolean = False
        Dim totalText As String

        Select Case stage
            Case 1
                Try
                    ' Slot 0 writes the record to the sheet. When the form is visible, the current
                    ' line view is passed too. That cast needs the grid's DataSource to be a
                    ' BindingSource over a DataView, as IsRecordValid sets it. When the form is
                    ' hidden, Nothing is passed instead.
                    Dim exporter As ComInteropHelpers = ExcelExportHelper.ReportConfigs(TableName).GetSlot(0)
                    If Me.Visible Then
                        isDone = exporter.WriteRecordToSheet(BoundRecord, CType(CType(InvoiceBodyGrid.DataSource, BindingSource).DataSource, DataView))
                    Else
                        isDone = exporter.WriteRecordToSheet(BoundRecord, Nothing)
                    End If
                    If isDone Then
                        ' Only after a successful write are the open windows for this entry kind
                        ' and table closed and the sheet released.
                        ExcelExportHelper.CloseOpenWindows(EntryKind, TableName, True)
                        ExcelExportHelper.ReportConfigs(TableName).ReleaseSheet(AppConstants.ExportKind._aN)
                    End If
                    exporter = Nothing
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 2
                Try
                    ' List windows are refreshed only when CanClose returns True.
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 4
                ' Stage 4 is refused when the field already holds _jW, or when IsAttached is set.
                ' Otherwise it asks for confirmation showing the document number, name and total,
                ' then sets the field to _jW and tries CanClose.
                If BoundRecord("") = AppConstants.MissingValues._jW Then
                    AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
                    Return False
                End If
                If IsAttached Then
                    AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Return False
                End If

                docNumber = CStr(BoundRecord(""))
                partyName = CStr(BoundRecord(""))
                totalText = CStr(BoundRecord(""))
                If AppModule.ShowMessage("" & docNumber & "" & partyName & "" & totalText & "", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
                    Return False
                End If

                Try
                    BoundRecord("") = AppConstants.MissingValues._jW
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 5
                Try
                    Dim printer As ComInteropHelpers = ExcelExportHelper.ReportConfigs(TableName).GetSlot(0)
                    ' Stage 5 writes the record the same way as stage 1, but prints the sheet
                    ' instead of closing windows.
                    If Not Me.Visible Then
                        isDone = printer.WriteRecordToSheet(BoundRecord, Nothing)
                    Else
                        isDone = printer.WriteRecordToSheet(BoundRecord, CType(CType(InvoiceBodyGrid.DataSource, BindingSource).DataSource, DataView))
                    End If
                    If isDone Then
                        printer.PrintSheet()
                    End If
                    printer = Nothing
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 6, 10
                Try
                    ' When the field equals 2, the confirmation is skipped and the record is
                    ' deleted directly.
                    If CShort(BoundRecord("")) <> 2 Then
                        docNumber = CStr(BoundRecord(""))
                        partyName = CStr(BoundRecord(""))
                        totalText = CStr(BoundRecord(""))
                        If AppModule.ShowMessage("" & docNumber & "" & partyName & "" & totalText & "", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
                            Return False
                        End If
                    End If

                    ' The form closes only if the reload succeeds and the form is visible. A
                    ' hidden form just reloads and refreshes the lists.
                    BoundRecord.Delete()
                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                        ExcelExportHelper.RefreshListWindows(False)
                        If Me.Visible Then
                            Close()
                        End If
                    End If
                Catch ex As Exception
                    ' The error is rewrapped in an ApplicationException carrying the original
                    ' message.
                    AppModule.FormatErrorMessage(EntryKind, New ApplicationException("" & ex.Message), "", False)
                End Try

            Case 7
                Try
                    Dim saver As ComInteropHelpers = ExcelExportHelper.ReportConfigs(TableName).GetSlot(0)
                    If Not Me.Visible Then
                        isDone = saver.WriteRecordToSheet(BoundRecord, Nothing)
                    Else
                        isDone = saver.WriteRecordToSheet(BoundRecord, CType(CType(InvoiceBodyGrid.DataSource, BindingSource).DataSource, DataView))
                    End If
                    If isDone Then
                        ' After a successful write, the document is saved and the form redisplays
                        ' the record.
                        saver.SaveDocument(BoundRecord, False, True)
                        IsRecordValid()
                    End If
                    saver = Nothing
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 9
                ' Stage 9 reuses the add handler, passing AddPaymentButton as the sender.
                OnAddClicked(AddPaymentButton, New EventArgs())

            Case 11
                ExcelExportHelper.ReportError(EntryKind, "")
        End Select

        Return True
    End Function

    Private Sub OpenPaymentFromGrid(sender As Object, e As DataGridViewCellEventArgs) Handles PaymentGrid.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1 and is ignored. Any data row opens
        ' the current payment.
        If e.RowIndex <> -1 Then
            EditPayment(EditPaymentButton, Nothing)
        End If
    End Sub

    Private Sub OpenItemFromGrid(sender As Object, e As DataGridViewCellEventArgs) Handles InvoiceBodyGrid.CellDoubleClick
        ' The same header-row check applies, here opening the current line through
        ' EditSelectedRecord.
        If e.RowIndex <> -1 Then
            EditSelectedRecord(EditItemButton, Nothing)
        End If
    End Sub

    Private Sub InvoiceEditForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Buttons are added for stages 4, 5, 7, 9, 10 and 11 only. Stages 1, 2 and 6 are handled
        ' by CanApplyStage but get no button here. This loop runs before Try, so a failure in it
        ' isn't caught by this handler.
        For Each stage As Integer In New Integer() {4, 5, 7, 9, 10, 11} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next
        Try
            ' The combo index is the status number (OnPositionChanged), in the order of
            ' SummaryLabels.
            StatusTwoCombo.Items.Clear()
            StatusTwoCombo.Items.AddRange(ExcelExportHelper.SummaryLabels)
            ' The first display runs after the combo is filled, so SelectedIndex can match the
            ' status.
            IsRecordValid()
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "Load", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows BoundRecord in the controls (the columns CanClose saves), its status and balance, its
    ''' lines and payments with their count and sums, and the custom fields.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options
        Dim invoiceFilter As String
        Dim lines, payments As DataView
        Dim status As Integer
        Dim total As Decimal

        With BoundRecord
            IdTextBox.Text = CStr(.Item("InvoiceId"))
            ' Date.MinValue means no date, and the picker keeps its current value.
            If .Item("InvoiceDate") <> Date.MinValue Then InvoiceDatePicker.Value = .Item("InvoiceDate")
            ' Checked reflects whether the ship date is set, and the value is copied only when it
            ' is.
            ShipDatePicker.Checked = (.Item("ShipDate") <> Date.MinValue)
            If ShipDatePicker.Checked Then ShipDatePicker.Value = .Item("ShipDate")
            SalesRepNameCombo.Text = CStr(.Item("SalesRepName"))
            PaymentTermCombo.Text = CStr(.Item("PaymentTerm"))
            DueDateTextBox.Text = CStr(.Item("DueDate"))
            ShipViaCombo.Text = CStr(.Item("ShipVia"))
            OrderIdTextBox.Text = CStr(.Item("OrderId"))
            CustomerIdTextBox.Text = CStr(.Item("CustomerId"))
            CustomerNameTextBox.Text = CStr(.Item("CustomerName"))
            CustomerAddressTextBox.Text = CStr(.Item("CustomerAddress"))
            CustomerCityStateTextBox.Text = CStr(.Item("CustomerCityState"))
            CustomerZipTextBox.Text = CStr(.Item("CustomerZip"))
            CustomerCountryTextBox.Text = CStr(.Item("CustomerCountry"))
            CustomerEmailTextBox.Text = CStr(.Item("CustomerEmail"))
            CustomerPhoneTextBox.Text = CStr(.Item("CustomerPhone"))
            ShipNameTextBox.Text = CStr(.Item("ShipName"))
            ShipAddressTextBox.Text = CStr(.Item("ShipAddress"))
            ShipCityStateTextBox.Text = CStr(.Item("ShipCityState"))
            ShipZipTextBox.Text = CStr(.Item("ShipZip"))
            ShipCountryTextBox.Text = CStr(.Item("ShipCountry"))
            ShipContactTextBox.Text = CStr(.Item("ShipContact"))
            NotesTextBox.Text = CStr(.Item("Notes"))

            status = CInt(.Item("StatusTwo"))
            ' A status outside the bounds of SummaryLabels shows an empty label. The combo gets
            ' -1, which clears its selection.
            StatusLabel.Text = If(status >= 0 And status <= UBound(ExcelExportHelper.SummaryLabels), ExcelExportHelper.SummaryLabels(status), "")
            StatusTwoCombo.SelectedIndex = IIf(status >= 0 And status < StatusTwoCombo.Items.Count, status, -1)
            BalanceDueLabel.Text = ExcelExportHelper.FormatDecimal(CDec(.Item("Balance")))

            ' Apostrophes are doubled for the filter literal. For example, the id A'1 gives
            ' InvoiceId = 'A''1'.
            invoiceFilter = "InvoiceId = '" & Replace(CStr(.Item("InvoiceId")), "'", "''") & "'"
        End With

        ' The lines are bound through a BindingSource over a DataView, the shape the line and
        ' sheet code casts the grid's DataSource to.
        lines = importer.QueryView(importer.EntryKind, invoiceFilter, "", True, True)
        InvoiceBodyGrid.DataSource = New BindingSource(lines, "")
        total = 0
        For Each line As DataRowView In lines
            ' Non-numeric or null amounts are skipped. For example, amounts of 10, null and 5.5
            ' give a total of 15.5.
            If IsNumeric(line("Amount")) Then total += CDec(line("Amount"))
        Next
        ItemsCountLabel.Text = CStr(lines.Count)
        ItemsTotalLabel.Text = ExcelExportHelper.FormatDecimal(total)

        payments = importer.QueryView(importer.PaymentColumn, invoiceFilter, "", True, True)
        ' Payments are bound straight to the DataView, and their applied amounts are summed the
        ' same way as the lines.
        PaymentGrid.DataSource = payments
        total = 0
        For Each payment As DataRowView In payments
            If IsNumeric(payment("AppliedAmount")) Then total += CDec(payment("AppliedAmount"))
        Next
        PaymentsLabel.Text = ExcelExportHelper.FormatDecimal(total)

        ' Fills the custom field grid for this record, with column widths of 150 and 100.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, CustomFieldGrid, True, New Integer() {150, 100})
        Return True
    End Function

End Class
