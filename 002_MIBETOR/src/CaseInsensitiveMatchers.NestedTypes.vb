' Three nested classes each hold a string Value and report whether an input equals it regardless
' of case, and their constructors copy Value from another instance of the same class. Option
' Compare Text makes every = on strings in this file compare as text rather than binary.
Option Compare Text

Imports System.IO
Imports ExcelDna.Integration
Imports System.Security.Cryptography
Imports NetOffice.ExcelApi
Imports System.Net.Sockets
Imports Excel = NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Partial Friend Class CaseInsensitiveMatchers

    Friend NotInheritable Class CaseInsensitiveMatch
        Public Value As String

        ''' <summary>
        ''' If other is Nothing, Value stays Nothing, and a later IsMatch call throws when it
        ''' reaches Value.ToLower().
        ''' </summary>
        Public Sub New(other As CaseInsensitiveMatch)
            If other IsNot Nothing Then
                Value = other.Value
            End If
        End Sub

        ''' <summary>
        ''' Both strings are lowered before =, so "ABC" against a Value of "abc" gives True. An
        ''' input of Nothing throws NullReferenceException.
        ''' </summary>
        Friend Function IsMatch(input As String) As Boolean
            Return input.ToLower() = Value.ToLower()
        End Function
    End Class

    Friend NotInheritable Class CaseInsensitiveComparer
        Public Value As String

        Public Sub New(other As CaseInsensitiveComparer)
            If other IsNot Nothing Then
                Value = other.Value
            End If
        End Sub

        Friend Function IsMatch(input As String) As Boolean
            Return input.ToLower() = Value.ToLower()
        End Function
    End Class

    Friend NotInheritable Class CaseInsensitivePredicate
        Public Value As String
        Public Filter As Predicate(Of String)

        Public Sub New(other As CaseInsensitivePredicate)
            If other IsNot Nothing Then
                Value = other.Value
            End If
        End Sub

        Friend Function IsMatch(input As String) As Boolean
            Return input.ToLower() = Value.ToLower()
        End Function
    End Class

    ''' <summary>
    ''' Assigning this structure copies each field, but Tag copies only the object reference, so
    ''' both copies share its target.
    ''' </summary>
    Private Structure EntryRecord
        Public Key As String
        Public Title As String
        Public Source As String
        Public Tag As Object
        Public Flags As Short
    End Structure

    Private Structure EntryData
        Public Name As String
        Public Path As String
        Public Line As Integer
        Public Column As Integer
        Public StartIndex As Integer
        Public EndIndex As Integer
    End Structure

End Class
