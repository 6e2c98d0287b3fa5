''' <summary>
''' The window OptionsForm.OpenLog opens for a workbook (New(connectionKey), ShowDialog). The code
''' shows nothing more of it: no control opens it and nothing tells what it lists.
''' </summary>
Friend Class LogForm
    Inherits MainForm2

    Private _connectionKey As String

    Public Sub New(ByVal connectionKey As String)
        MyBase.New()
        _connectionKey = connectionKey
    End Sub

End Class
