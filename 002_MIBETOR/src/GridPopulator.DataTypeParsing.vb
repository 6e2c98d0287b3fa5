Option Compare Text

Partial Module GridPopulator

    ''' <summary>
    ''' Splits a column type text such as "Text(50)", "Decimal(10,2)" or "Date" into the type name,
    ''' the size (or precision) and the scale. A part that is missing or not a number gives 0.
    ''' </summary>
    Public Sub ParseDataType(ByVal typeText As String, ByRef typeName As String, ByRef size As Integer, ByRef scale As Integer)
        Dim openPosition As Integer
        Dim parts() As String

        typeText = Trim(typeText)
        size = 0
        scale = 0
        openPosition = InStr(typeText, "(")

        If openPosition = 0 Then
            typeName = typeText
            Return
        End If

        typeName = Trim(Left(typeText, openPosition - 1))
        parts = Split(Replace(Mid(typeText, openPosition + 1), ")", ""), ",")

        If IsNumeric(Trim(parts(0))) Then
            size = CInt(Trim(parts(0)))
        End If
        If UBound(parts) >= 1 AndAlso IsNumeric(Trim(parts(1))) Then
            scale = CInt(Trim(parts(1)))
        End If
    End Sub

End Module
