Partial Class ExportForm
    Inherits MainForm2

    Friend WithEvents SalesRepSelectButton As System.Windows.Forms.Button
End Class
