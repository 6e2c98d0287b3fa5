''' <summary>
''' Modal dialog that records a payment amount, date and notes against one invoice. ShowPayment
''' stores the caller's values in fields and then blocks on ShowDialog. The Load handler copies
''' those fields into the controls. OK checks the amount and copies the controls back into the
''' fields. ShowPayment then returns the amount and passes the date and notes back by reference.
''' </summary>
Friend Class PaymentDialog
    Private _paymentDate As DateTime
    Private _newAmount As Decimal
    Private _availableCredit As Decimal
    Private _balanceDue As Decimal
    Private _amount As Decimal
    Private _custname As String
    Private _custID As String
    Private _currentInvID As String
    Private _notes As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler OkButton.Click, AddressOf OkButton_Click
    End Sub

    ''' <summary>
    ''' Returns zero when the dialog closes any way but through a valid OK, because Load and Cancel
    ''' reset _newAmount; in that case newPayDate and notes come back with the values passed in.
    ''' </summary>
    Public Function ShowPayment(ByVal custID As String, ByVal custName As String, ByVal availableCreditDec As Decimal,
                                ByVal invId As String,
                                ByVal balance As Decimal, ByVal amount As Decimal,
                                ByRef newPayDate As DateTime, ByRef notes As String) As Decimal
        _custID = custID
        _custname = custName
        _currentInvID = invId

        _availableCredit = availableCreditDec
        _balanceDue = balance
        _newAmount = 0.0
        _amount = amount
        _paymentDate = newPayDate
        _notes = notes

        'Dialog box code, wait until close.
        ShowDialog()
        'Get values back from the screen.
        newPayDate = _paymentDate
        notes = _notes
        Return _newAmount
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs)
        ' The amount must be a number above zero; otherwise the dialog stays open.
        If Not IsNumeric(Trim(AmountTextBox.Text)) OrElse CDec(Trim(AmountTextBox.Text)) <= 0 Then
            AppModule.ShowMessage("Amount is not valid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppModule.DefaultCaption)
            AmountTextBox.Focus()
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If
        ' The text is trimmed before parsing, so an entry of " 25.50 " yields 25.50.
        _newAmount = CDec(Trim(AmountTextBox.Text))
        _paymentDate = DatePicker.Value
        _notes = NotesTextBox.Text
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        _newAmount = 0.0
        Me.Close()
    End Sub

    Private Sub PaymentDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        DatePicker.Select()

        CustomerIdLabel.Text = _custID
        CustomerNameLabel.Text = _custname

        ' Credit and balance are formatted for display only and are never read back from their
        ' labels.
        AvailableCreditLabel.Text = ExcelExportHelper.FormatDecimal(_availableCredit)
        InvoiceIdLabel.Text = _currentInvID
        BalanceDueLabel.Text = ExcelExportHelper.FormatDecimal(_balanceDue)
        AmountTextBox.Text = CStr(_amount)
        DatePicker.Value = _paymentDate
        NotesTextBox.Text = _notes
        ' Resetting here makes closing from the title bar return zero, like Cancel.
        _newAmount = 0.0

    End Sub

End Class
