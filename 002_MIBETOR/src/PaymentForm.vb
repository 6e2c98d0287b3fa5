' Edits one payment row (BoundRecord) against an invoice. On load, IsRecordValid fills the
' controls from the row, looks up the invoice and caches its balance in _balanceDue. CanClose
' validates the entered amount and limits the applied part to what the invoice can absorb. It then
' writes the row and treats a True result from the configuration's LoadRows as success.
' CanApplyStage dispatches toolbar stages to marking the row InUse, deleting it, or closing
' through CanClose, and then always defers to the base class unless a branch exits early. With
' Option Compare Text, string comparisons in this file ignore case.
Option Compare Text

Partial Friend Class PaymentForm
    Inherits DataEditForm

    ''' <summary>
    ''' Set only by IsRecordValid when the invoice lookup succeeds; otherwise it keeps its earlier
    ''' value, zero at first.
    ''' </summary>
    Dim _balanceDue As Decimal
    ''' <summary>
    ''' Appended after the excess amount in the overpayment prompt.
    ''' </summary>
    Dim _currencyName As String
    Friend Sub New(ByVal kind As Integer, ByVal reportName As String, ByVal record As TypedDataRow)
        ' The base form is given the PaymentColumn of this report's configuration, the same column
        ' later used for MaxLength lookups.
        MyBase.New(kind, reportName, ExcelExportHelper.ReportConfigs(reportName).Options.PaymentColumn, record)
        Call InitializeComponent()
    End Sub

#Region "Screen Functions"
    Friend Overrides Function CanApplyStage(ByVal stage As Integer) As Boolean
        Dim result As Boolean

        ' Branches that hit Exit Function return False and skip the base CanApplyStage call below.
        Select Case stage
            Case AppConstants._pb._cN
                ExcelExportHelper.ReportError(EntryKind, "Payment")
            Case AppConstants._pb._ig
                Call ProcessSaveStage(AppConstants.ActionKind._bA)
            Case AppConstants._pb._4v
                Try
                    If IsAttached Then
                        AppModule.ShowMessage(AppConstants._XQ._MO, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                        Exit Function
                    Else
                        ' A row already marked InUse is refused with a message and nothing
                        ' changes.
                        If BoundRecord("InUse") = 1 Then
                            AppModule.ShowMessage(AppConstants._XQ._uR, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                            Exit Function
                        End If

                        ' Only the current version becomes 1, so CanClose can spot the 0-to-1
                        ' change against the original version.
                        BoundRecord("InUse") = 1

                        If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                            ExcelExportHelper.RefreshListWindows(False)
                            Call IsRecordValid()
                        End If

                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            ' Deletion runs only when IsAttached is False; the form closes only if LoadRows then
            ' reports success.
            Case AppConstants._pb._nA
                Try
                    If Not IsAttached Then
                        BoundRecord.Delete()
                        If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                            Me.Close()
                        Else
                            AppModule.ShowMessage("The payment could not be deleted.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                        End If
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case AppConstants._pb._gQ
                Try
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
        End Select

        result = MyBase.CanApplyStage(stage)

        Return result
    End Function
    Friend Overrides Function CanClose() As Boolean
        Dim result As Boolean

        If Not IsAttached Then
            Try
                ' A row that has just been marked InUse only reloads and refreshes the controls. A
                ' row that was already InUse only saves Notes. Neither path runs the amount
                ' validation below.
                If BoundRecord("InUse") = 1 And BoundRecord("InUse", DataRowVersion.Original) = 0 Then
                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                        Call IsRecordValid()
                        result = True
                    Else
                        result = False
                    End If
                    GoTo Done
                ElseIf BoundRecord("InUse", DataRowVersion.Current) = 1 Then
                    BoundRecord("Notes") = NotesTextBox.Text
                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                        ExcelExportHelper.RefreshListWindows(False)
                        result = True
                    Else
                        result = False
                    End If
                    GoTo Done
                End If
            Catch ex As Exception
                AppModule.ShowMessage(AppConstants._6J._pA & vbCr & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                result = False
                GoTo Done

            End Try
        End If

        Dim invoiceId As String
        Dim createdDate As Date
        Dim paymentDate As Date
        Dim paymentTerm As String
        Dim checkNumber As String
        Dim amount As Decimal
        Dim balance As Decimal
        Dim totalAmount As Decimal
        Dim appliedAmount As Decimal
        Dim changeAmount As Decimal

        Try

            invoiceId = InvoiceIdLabel.Text
            createdDate = CreatedDatePicker.Value
            ' Only the calendar date is stored; the picker's time of day is dropped.
            paymentDate = createdDate.Date
            paymentTerm = Trim(PaymentTermComboBox.Text)

            checkNumber = Trim(CheckNumberTextBox.Text)
            ' The IsNumeric check comes first so that CDec below cannot throw on arbitrary text.
            If Not IsNumeric(AmountTextBox.Text) Then
                AppModule.ShowMessage("Amount is not valid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                AmountTextBox.Focus()
                result = False
                GoTo Done
            End If

            amount = CDec(Trim(AmountTextBox.Text))
            ' Zero and negative amounts are rejected.
            If amount <= 0 Then
                AppModule.ShowMessage(AppConstants._XQ._uR, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
                AmountTextBox.Focus()
                result = False
                GoTo Done
            End If

            balance = _balanceDue

            ' Applied amount is the smaller of amount and what is still open. Attached: balance
            ' 100, amount 120 gives applied 100. Otherwise the row's earlier AppliedAmount is
            ' added back first: balance 50 plus 30 gives 80, and amount 60 gives applied 60.
            If IsAttached Then
                appliedAmount = CDec(IIf(balance > amount, amount, balance))
            Else
                totalAmount = CDec(balance + BoundRecord("AppliedAmount"))
                appliedAmount = CDec(IIf(totalAmount > amount, amount, totalAmount))
            End If

            ' Any part of the payment above the applied amount is the excess the user must
            ' confirm; declining returns focus to the amount.
            changeAmount = amount - appliedAmount

            If changeAmount > 0 Then
                If AppModule.ShowMessage("The amount exceeds the balance due by " & changeAmount & " " & _currencyName & ". Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
                    AmountTextBox.Focus()
                    result = False
                    GoTo Done
                End If
            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            result = False
            GoTo Done

        End Try

        Try

            With BoundRecord
                ' BeginEdit/EndEdit make all field writes land as one edit; errors raised on
                ' EndEdit are caught below.
                .BeginEdit()

                .Item("PaymentDate") = paymentDate
                .Item("PaymentTerm") = paymentTerm
                .Item("CheckNumber") = checkNumber
                .Item("Amount") = amount
                .Item("AppliedAmount") = appliedAmount
                .Item("InvoiceID") = invoiceId
                .Item("EntryDate") = Today.Date
                ' Resetting InUse to 0 sends the next CanClose through this full validation path
                ' again.
                .Item("InUse") = 0
                .Item("Notes") = NotesTextBox.Text

                .EndEdit()

                If IsAttached Then
                    ' The row is added to its table only if still detached, so an attached row is
                    ' not added twice.
                    If (.RowState And DataRowState.Detached) = DataRowState.Detached Then
                        .Table.Rows.Add(BoundRecord)
                    End If
                End If
            End With

            If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                Call IsRecordValid()
                result = True
                GoTo Done
            End If

            ' A False from LoadRows fails the close without any message.
            result = False

        Catch ex As Exception

            AppModule.ShowMessage(AppConstants._6J._pA & vbCr & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
            result = False

        End Try

' Every path sets result before jumping here.
Done:
        Return result
    End Function
#End Region
#Region "Form Event functions and procedures"
    Private Sub PaymentForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CreatedDatePicker.Select()
        ' The close button is right-aligned with the tabs and centered vertically: a 40-high panel
        ' and a 24-high button give top 8.
        CloseButton.Location = New System.Drawing.Point(PaymentTabs.Left + PaymentTabs.Width - CloseButton.Width, CInt((BottomPanel.Height - CloseButton.Height) / 2))

        Dim importer As ColumnMetadataImporter
        ' Toolbar buttons are added in this order for the four stages.
        For Each stage As Integer In New Integer() {AppConstants._pb._ig, AppConstants._pb._4v, AppConstants._pb._nA, AppConstants._pb._cN} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next

        Try
            importer = ExcelExportHelper.ReportConfigs(TableName).Options
            ' Text limits come from the payment column's metadata for the named fields.
            PaymentTermComboBox.MaxLength = importer.GetMaxLength(importer.PaymentColumn, "SALE_INVOICES")

            CheckNumberTextBox.MaxLength = importer.GetMaxLength(importer.PaymentColumn, "IName")
            NotesTextBox.MaxLength = importer.GetMaxLength(importer.PaymentColumn, "INotes")
            importer = Nothing

            SaveButton.Top = CloseButton.Top
            SaveButton.Height = CloseButton.Height

            With PaymentTermComboBox
                ' Display and value use the same member, so the combo's Text is that column's
                ' value.
                .DataSource = ExcelExportHelper.ReportConfigs(TableName).Options.QueryView(ExcelExportHelper.ReportConfigs(TableName).Options._vL, "", "", True, True)
                .DisplayMember = "_WH"
                .ValueMember = "_WH"

            End With

            ' Runs after the combo is bound so the record's PaymentTerm replaces the item that
            ' binding selected.
            Call IsRecordValid()

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, AppConstants._6J._pA, False)


        End Try

    End Sub
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Saving goes through the same stage as the toolbar, which runs CanClose and refreshes
        ' list windows on success.
        Call CanApplyStage(AppConstants._pb._gQ)
    End Sub
#End Region

    ''' <summary>
    ''' Shows BoundRecord in the controls, and the customer and balance due of its invoice, the
    ''' balance CanClose checks the amount against.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options
        Dim invoice As TypedDataRow = Nothing

        With BoundRecord
            InvoiceIdLabel.Text = CStr(.Item("InvoiceID"))
            ' Date.MinValue counts as unset and leaves the picker unchanged.
            If .Item("PaymentDate") <> Date.MinValue Then CreatedDatePicker.Value = .Item("PaymentDate")
            PaymentTermComboBox.Text = CStr(.Item("PaymentTerm"))
            CheckNumberTextBox.Text = CStr(.Item("CheckNumber"))
            AmountTextBox.Text = CStr(.Item("Amount"))
            NotesTextBox.Text = CStr(.Item("Notes"))
        End With

        ' No lookup is done for an empty invoice id, so the customer labels and balance keep their
        ' previous values.
        If InvoiceIdLabel.Text <> "" Then invoice = importer.LookupRecord(importer._q1, InvoiceIdLabel.Text)
        If invoice IsNot Nothing Then
            CustomerIdValueLabel.Text = CStr(invoice("CustomerId"))
            CustomerNameLabel.Text = CStr(invoice("CustomerName"))
            _balanceDue = CDec(invoice("Balance"))
        End If
        ' The cached balance is shown even when no invoice was found.
        BalanceDueLabel.Text = ExcelExportHelper.FormatDecimal(_balanceDue)
        Return True
    End Function

End Class
