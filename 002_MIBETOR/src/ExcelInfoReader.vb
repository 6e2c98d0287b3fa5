' Reports the running Excel's major version, the process bitness and a dssx.xlsm path in Excel's
' folder through the ByRef arguments, wrapping ExcelDna's application object in NetOffice;
' ParseVersion turns the version text into its major number.
Imports ExcelDna.Integration
Imports Excel = NetOffice.ExcelApi

Partial Module ExcelInfoReader

    Public Sub ReadExcelInfo(ByRef version As Integer, ByRef bitness As Integer, _
                   ByRef excelPath As String)
        Dim app As Excel.Application = Nothing

        Try
            app = New Excel.Application(Nothing, ExcelDnaUtil.Application)

            version = ParseVersion(app.Version)
        Catch ex As Exception
            ' Any failure to wrap or query Excel gives version 0 instead of an exception.
            version = 0
        End Try

        bitness = CInt(IIf(IntPtr.Size = 4, 32, 64))

        If app IsNot Nothing Then excelPath = app.Path & "\dssx.xlsm"

        If app IsNot Nothing Then
            ' Child COM proxies are released before the application wrapper itself.
            app.DisposeChildInstances()
            app.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' The major version of Excel's version text, e.g. "16.0" gives 16.
    ''' </summary>
    Public Function ParseVersion(ByVal versionText As String) As Integer
        ' Val reads only the leading number and gives 0 for non-numeric text.
        Return CInt(Int(Val(versionText)))
    End Function

    Public Enum ExcelInfoKind As Integer
        Zero = 0
        Six = 6
        One = 1
        Five = 5
        Three = 3
        Four = 4
        Two = 2
    End Enum

End Module
