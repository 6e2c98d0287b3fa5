Imports Microsoft.VisualBasic.CompilerServices

Friend Module VisualBasicHelpers
    ''' <summary>
    ''' Used to reset error variable (Err)
    ''' </summary>
    Friend Sub ClearErrorState()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Used to rewrite VB function Trim
    ''' </summary>
    Friend Function TrimText(ByVal fieldString As String) As String
        ' A Nothing input comes back as an empty string, not Nothing.
        Return Trim(fieldString)
    End Function

    ''' <summary>
    ''' Used to rewrite VB function Len
    ''' </summary>
    Friend Function TextLength(ByVal fieldString As String) As Integer
        ' Nothing counts as length 0.
        Return Len(fieldString)
    End Function

    ''' <summary>
    ''' Used to rewrite VB function Mid
    ''' </summary>
    Friend Function ExtractMiddle(ByVal fieldString As String, ByVal position As Integer, ByVal length As Integer) As String
        ' Position is 1-based. A length past the end returns the rest, and a position below 1
        ' throws.
        Return Mid(fieldString, position, length)
    End Function

    ''' <summary>
    ''' Used to rewrite VB function IsNumeric
    ''' </summary>
    Friend Function IsNumericValue(ByVal fieldObject As Object) As Boolean
        Return IsNumeric(fieldObject)
    End Function

    ''' <summary>
    ''' Used to rewrite VB function Left
    ''' </summary>
    Friend Function TakeLeft(ByVal fieldString As String, ByVal length As Integer) As String
        ' A negative length throws. A length past the end returns the whole text.
        Return Left(fieldString, length)
    End Function

    ''' <summary>
    ''' Used to store an exception in the error variable (Err)
    ''' </summary>
    Friend Sub RecordError(ByVal exceptionError As Exception)
        ' Sets Err from the exception so Err-based callers can read it.
        ProjectData.SetProjectError(exceptionError)
    End Sub

    ''' <summary>
    ''' Used to create an exception for an error number
    ''' </summary>
    Friend Function CreateError(ByVal number As Integer) As Exception
        Return ProjectData.CreateProjectError(number)
    End Function

End Module
