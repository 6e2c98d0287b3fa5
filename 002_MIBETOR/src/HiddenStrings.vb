''' <summary>
''' The code's hidden literals: each call stands for a value hidden in the first commit. Nothing is
''' decoded here; every function returns the default value of T (an empty String for String).
''' </summary>
Friend NotInheritable Class [Module]

    Private Sub New()
    End Sub

    ''' <summary>
    ''' String.Empty for String (resources.GetObject("") gives Nothing, GetObject(Nothing) throws),
    ''' the default value otherwise.
    ''' </summary>
    Private Shared Function Hidden(Of TValue)() As TValue
        If GetType(TValue) Is GetType(String) Then
            Return CType(CObj(String.Empty), TValue)
        End If
        Return Nothing
    End Function

    Public Shared Function r(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function s(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function t(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function u(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function v(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function w(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function x(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

    Public Shared Function y(Of TValue)(ByVal n As Integer) As TValue
        Return Hidden(Of TValue)()
    End Function

End Class
