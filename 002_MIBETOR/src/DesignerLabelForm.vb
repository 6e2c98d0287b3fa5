''' <summary>
''' The small status window that AppModule.InvokeOnMainForm shows while work runs.
''' </summary>
Friend Class DesignerLabelForm
    Inherits Form

    Friend WithEvents Label1 As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        TopMost = True
        Size = New Size(320, 90)
        Text = AppModule.DefaultCaption
        Controls.Add(Label1)
    End Sub
End Class
