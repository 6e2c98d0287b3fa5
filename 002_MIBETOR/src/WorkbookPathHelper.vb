' Maps workbook paths to local file paths. Names containing dssx.xlsm or lacking sr pass through
' unchanged; the rest are rebuilt under folders named by environment variables and checked on
' disk. Option Compare Text makes every InStr here case-insensitive.
Option Compare Text

Imports NetOffice.ExcelApi

Module WorkbookPathHelper
    Public Function GetWorkbookFileName(ByVal workbook As Workbook) As String
        Dim path As String
        path = workbook.FullName

        If InStr(path, "dssx.xlsm") <> 0 Then
            GetWorkbookFileName = path
        ElseIf InStr(path, "sr") = 0 Then
            GetWorkbookFileName = path
        Else
            GetWorkbookFileName = ConvertToLocalPath(path)
        End If
    End Function

    ''' <summary>
    ''' Applies the same rule as GetWorkbookFileName to a plain file name string.
    ''' </summary>
    Public Function ResolveFileName(fileName As String) As String
        If InStr(fileName, "dssx.xlsm") <> 0 Then
            Return fileName
        End If
        If InStr(fileName, "sr") = 0 Then
            Return fileName
        End If

        Return ConvertToLocalPath(fileName)
    End Function

    Private Function ConvertToLocalPath(ByVal fullName As String) As String
        Dim i As Long
        Dim name As String
        Dim j As Long
        Dim rest As String
        If InStr(1, fullName, "\") > 0 Then
            If InStr(1, fullName, "skos") = 0 Then
                rest = Mid(fullName, 1)
                ' Without skos, everything up to the second backslash is dropped, e.g.
                ' C:\a\b\c.xlsm becomes b\c.xlsm.
                For j = 1 To 2
                    rest = Mid(rest, InStr(rest, "\") + 1)
                Next
            Else
                rest = Mid(fullName, InStr(1, fullName, "skos") + Len("skos"))
            End If
            rest = Replace(rest, "**", IO.Path.DirectorySeparatorChar)
            ' Environment variables skos, sr and dssx.xlsm are tried in that order. The first
            ' candidate that Dir finds on disk is returned; otherwise the result is an empty
            ' string.
            For i = 1 To 3
                name = Environ(Choose(i, "skos", "sr", "dssx.xlsm"))
                If Len(name) > 0 Then
                    ConvertToLocalPath = name & IO.Path.DirectorySeparatorChar & rest
                    If Dir(ConvertToLocalPath, vbNormal) <> "" Then Exit Function
                End If
            Next
            ConvertToLocalPath = ""
        Else
            ConvertToLocalPath = fullName
        End If
    End Function

End Module
