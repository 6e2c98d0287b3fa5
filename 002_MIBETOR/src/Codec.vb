''' <summary>
''' Values the code keeps as character codes. Like the [Module] strings they are hidden from a
''' reader: the codes in the code are placeholders, and no text is made from them.
''' </summary>
Friend Module Codec

    Friend Enum TagValues
        Off = 0
    End Enum

    Friend Function FromCharCodes(ByVal codes As Object()) As String
        Return ""
    End Function

End Module
