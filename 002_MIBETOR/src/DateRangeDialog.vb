Partial Class DateRangeDialog
    Dim blnClickOK As Boolean = False
    Public Function ShowPeriodEntry(ByRef d0 As Date, ByRef d1 As Date) As Boolean
        ' Blocks until closed; a closed modal form is not disposed, so the pickers can still be
        ' read.
        Me.ShowDialog()
        d0 = StartPicker.Value
        d1 = EndPicker.Value
        ' False unless OK was clicked, including Escape and the close box.
        Return blnClickOK
    End Function
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Day 0 of this month is the last day of last month, so in March this gives February 28 or
        ' 29.
        EndPicker.Value = DateAdd("d", 0, DateSerial(Year(Today), Month(Today), 0))
        StartPicker.Value = DateAdd("m", -1, DateAdd("d", 1, EndPicker.Value))
        blnClickOK = False
    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        blnClickOK = True
        Me.Close()
    End Sub
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        blnClickOK = False
        Me.Close()
    End Sub
End Class
