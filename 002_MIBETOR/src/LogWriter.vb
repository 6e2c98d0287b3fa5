' Keeps a per-user text log of created and deleted items and echoes each deletion to the main
' form. The constructor starts a timestamped file, SetHeader sets the prefix that LogMessage
' shows, and an empty base path turns off all file writes while messages are still echoed.
Option Compare Text

Friend Class LogWriter
    Private _basePath As String
    Private _filePath As String
    Private _header As String
    Private _userName As String
    Private _operationType As Integer
    Public Sub New(ByVal LI As Integer, ByVal MasterOrDetail As String, ByVal NomeUtente As String)

        _operationType = LI
        _basePath = MasterOrDetail
        _userName = NomeUtente

        ' No separator is added after _basePath, so it must end with a backslash; the name has
        ' one-second precision, so a second logger for the same user in that second overwrites the
        ' file.
        If _basePath <> "" Then
            'Log  Directory
            _filePath = _basePath + _userName + "\" + Format(Now, "yyyyMMddHHmmss") + ".txt"

            Call My.Computer.FileSystem.WriteAllText(_filePath, Now.ToString(), False)

        Else
            _filePath = ""
        End If

    End Sub

    Public Sub SetHeader(ByVal PercorsoFile As String)
        _header = PercorsoFile
        If _filePath <> "" Then
            ' Each entry starts on its own line.
            Call My.Computer.FileSystem.WriteAllText(_filePath, vbCrLf + "CREATED " + PercorsoFile, True)
        End If
    End Sub
    Public Sub LogMessage(ByVal CodiceArticolo As String)
        AppModule.InvokeOnMainForm(_header + " - " + CodiceArticolo)
        If _filePath <> "" Then
            Call My.Computer.FileSystem.WriteAllText(_filePath, vbCrLf + "DELETED " + CodiceArticolo, True)
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when file logging is off.
    ''' </summary>
    Public Function GetFilePath() As String
        Return _filePath
    End Function
End Class
