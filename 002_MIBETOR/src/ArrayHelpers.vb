''' <summary>
''' Groups one helper that receives two string-array variables by reference.
''' </summary>
Friend Module ArrayHelpers
    Public Sub SwapStringArrays(ByRef first() As String, ByRef second() As String)
    End Sub
End Module
