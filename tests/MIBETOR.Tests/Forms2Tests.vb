Imports MIBETOR
Imports Xunit

''' <summary>
''' Invoices and payments, the part that runs without an open database: paying an invoice from the customer's
''' credit asks for the amount in PaymentDialog (InvoiceEditForm.CreatePayment). The record forms
''' (customers, products, suppliers, payments, invoices, lines) need the workbook's data layer,
''' which never opens (its adapter SELECT is hidden), so no test reaches them.
''' </summary>
Public Class Forms2Tests
    ''' <summary>
    ''' Every dialog step runs inside Host.Run on this shared instance.
    ''' </summary>
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    ''' <summary>Shows the dialog as CreatePayment does and runs <paramref name="drive"/> once it is open.</summary>
    Private Shared Function ShowPayment(drive As Action(Of PaymentDialog), ByRef payDate As Date, ByRef notes As String) As Decimal
        ' A lambda cannot capture ByRef parameters, so the date and notes are copied into locals,
        ' passed to the dialog, and copied back afterwards. The fixed arguments are expected to
        ' prefill the amount with 300 and to show "INV1" and "Alfa".
        Dim amount As Decimal, shownDate As Date = payDate, shownNotes As String = notes
        AddInHost.WithDialog(drive, Sub()
                                        Using dialog As New PaymentDialog()
                                            amount = dialog.ShowPayment("C1", "Alfa", 300D, "INV1", 500D, 300D, shownDate, shownNotes)
                                        End Using
                                    End Sub)
        payDate = shownDate
        notes = shownNotes
        Return amount
    End Function

    <Fact>
    Public Sub ApplyPaymentReturnsTheAmountDateAndNotesOnOkAndZeroOnCancel()
        Host.Run(Sub()
                     Dim payDate As Date = #3/1/2024#, notes As String = ""
                     Dim shown As String = Nothing
                     ' The drive action records what the dialog shows before it changes the
                     ' amount, date and notes and clicks OK.
                     Dim amount = ShowPayment(Sub(f)
                                                  shown = f.AmountTextBox.Text & "|" & f.InvoiceIdLabel.Text & "|" & f.CustomerNameLabel.Text
                                                  f.AmountTextBox.Text = "250.5"
                                                  f.DatePicker.Value = #3/5/2024#
                                                  f.NotesTextBox.Text = "from deposit"
                                                  f.OkButton.PerformClick()
                                              End Sub, payDate, notes)
                     Assert.Equal("300|INV1|Alfa", shown)
                     ' OK returns the typed amount, and the date and notes come back through the
                     ' ByRef arguments.
                     Assert.Equal(250.5D, amount)
                     Assert.Equal(#3/5/2024#, payDate.Date)
                     Assert.Equal("from deposit", notes)

                     ' The date is reset so the next assertion shows that Cancel leaves it as it
                     ' was passed in.
                     payDate = #3/1/2024#
                     amount = ShowPayment(Sub(f)
                                              f.AmountTextBox.Text = "100"
                                              f.CancelButton.PerformClick()
                                          End Sub, payDate, notes)
                     ' Cancel returns zero even though an amount was typed.
                     Assert.Equal(0D, amount)
                     Assert.Equal(#3/1/2024#, payDate)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ApplyPaymentRefusesAnAmountThatIsNotAPositiveNumber()
        Host.Run(Sub()
                     Dim payDate As Date = Today, notes As String = ""
                     Dim stayedOpen As New List(Of Boolean)
                     Host.TakeMessages()
                     Dim amount = ShowPayment(Sub(f)
                                                  ' Text that is not a number, zero and a negative
                                                  ' number are each refused in turn.
                                                  For Each value As String In {"abc", "0", "-5"}
                                                      f.AmountTextBox.Text = value
                                                      f.OkButton.PerformClick()
                                                      ' A refused amount leaves the dialog visible, with
                                                      ' no result set.
                                                      stayedOpen.Add(f.Visible AndAlso f.DialogResult = DialogResult.None)
                                                  Next
                                                  f.CancelButton.PerformClick()
                                              End Sub, payDate, notes)
                     Assert.Equal({True, True, True}, stayedOpen.ToArray())
                     Assert.Equal(0D, amount)
                     ' One "Amount is not valid." message is expected for each of the three
                     ' refused clicks.
                     Assert.Equal(3, Host.TakeMessages().Where(Function(m) m = "Amount is not valid.").Count())
                 End Sub)
    End Sub
End Class
