''' <summary>
''' The window OptionsForm.OpenSummary opens (New(), SetPage(formId, key), ShowDialog), in the way
''' ArchiveForm is opened. The code shows nothing more of it: no control opens it and nothing tells
''' which accounts it lists.
''' </summary>
Friend Class UnbalancedAccountsForm
    Inherits MainForm2

    Private _formId As Integer
    Private _connectionKey As String

    Public Sub SetPage(ByVal formId As Integer, ByVal connectionKey As String)
        _formId = formId
        _connectionKey = connectionKey
    End Sub

End Class
