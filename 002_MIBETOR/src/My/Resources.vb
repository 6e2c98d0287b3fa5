Namespace My.Resources

    ''' <summary>
    ''' Resource strings that the code hides from a reader, like the [Module] strings: no text is
    ''' made for them.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property i_A_77 As String = ""
        Friend ReadOnly Property i_A_150 As String = ""
        Friend ReadOnly Property x_A_55 As String = ""
        Friend ReadOnly Property x_A_58 As String = ""
        Friend ReadOnly Property x_A_245 As String = ""
    End Module

End Namespace
