' Builds an HTML email from a text resource by replacing {{name}} placeholders with
' caller-supplied values, then sends it over SMTP with optional CC, BCC, an extra header and file
' attachments. Send drives the flow: GetTemplate supplies the text, FillTemplate runs the
' replacement through ReplaceField, and sendMailThread builds and delivers the message. SmtpClient
' instances sit in a stack guarded by a one-slot semaphore, so only one send runs at a time.
' Option Compare Text makes the plain string comparisons here, including the duplicate-recipient
' check, case-insensitive.
Option Compare Text

Imports System.Threading
Imports System.Net.Mail
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions

Friend Class MailSender
    ''' <summary>
    ''' Set by FillTemplate and read by ReplaceField, because the Regex.Replace evaluator receives
    ''' only the Match.
    ''' </summary>
    Private _templateValues As Dictionary(Of String, String)
    Private _values As Dictionary(Of String, String)
    Private _surveyUrl As String
    Private _fromAddress As String
    Private _host As String
    Private _port As Integer
    Private _userName As String
    Private _password As String
    Private _enableSsl As Boolean
    Private _clients As Stack(Of SmtpClient)
    ''' <summary>
    ''' Created with one slot, so a second sender blocks until the first returns its client.
    ''' </summary>
    Private _gate As Semaphore
    Private _senderName As String

    Public Sub New(ByVal fromAddress As String, ByVal host As String, ByVal port As Integer, ByVal userName As String,
                   ByVal password As String, ByVal enableSsl As Boolean, ByVal surveyUrl As String, ByVal senderName As String)
        _values = New Dictionary(Of String, String)
        _fromAddress = fromAddress
        _host = host
        _port = port
        _userName = userName
        _password = password
        _enableSsl = enableSsl
        _surveyUrl = surveyUrl
        _senderName = senderName
        _clients = New Stack(Of SmtpClient)
        _gate = New Semaphore(1, 1)
        ' Runs once, so the pool holds exactly one client; credentials, SSL and the 60-second
        ' timeout are applied only when both user name and password are non-empty.
        For i As Integer = 0 To 0
            Dim client As SmtpClient = New SmtpClient(host, port)
            If Not String.IsNullOrEmpty(userName) AndAlso Not String.IsNullOrEmpty(password) Then
                client.UseDefaultCredentials = False
                client.DeliveryMethod = SmtpDeliveryMethod.Network
                client.Credentials = New NetworkCredential(userName, password)
                client.EnableSsl = enableSsl
                client.Timeout = 60000
            End If
            _clients.Push(client)
        Next
    End Sub

    Public Function Send(ByVal templateName As String, ByVal values As Dictionary(Of String, String), ByVal recipients As String, ByVal bcc As String, ByVal attachments As String(), ByVal subject As String, ByVal addHeader As Boolean) As Object
        Dim template As String = GetTemplate(templateName)
        Dim replaceBody As String = ""
        Dim extraFiles As String() = Nothing
        FillTemplate(template, values, subject, replaceBody, attachments, extraFiles)
        sendMailThread(recipients, subject, replaceBody, attachments, extraFiles, bcc, addHeader)
        Return Nothing
    End Function

    Private Function GetTemplate(ByVal templateName As String) As String
        Return Resources2.TextResource02
    End Function

    Private Sub FillTemplate(ByVal body As String, ByVal values As Dictionary(Of String, String), ByRef subject As String, ByRef replaceBody As String, ByRef attachments As String(),
                             ByRef extraFiles As String())
        ' Captures the text between double braces, e.g. "{{First Name}}" yields "First Name".
        Dim s1 As String = "\{\{([\w\s]+)\}\}"
        Dim re1 As Regex = New Regex(s1, RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Dim m1 As Match = Nothing
        _templateValues = values
        body = Regex.Replace(body, s1, AddressOf ReplaceField)
        replaceBody = body
        m1 = New Regex("").Match(body)
        subject = m1.Groups(1).Value
    End Sub

    Private Function ReplaceField(ByVal m As Match) As String
        Dim result As String
        Dim s As String = ""
        If m.Groups.Count >= 2 Then
            ' Unknown names keep the whole placeholder, so "{{Missing}}" stays in the body
            ' unchanged; key case sensitivity follows the caller's dictionary comparer.
            result = CStr(IIf(_templateValues.TryGetValue(m.Groups(1).Value, s), s, m.Groups(0).Value))
        Else
            result = m.Groups(0).Value
        End If
        Return result
    End Function

    Private Sub sendMailThread(ByVal recipients As String, ByVal subject As String, ByVal replaceBody As String, ByVal attachments As String(), ByVal extraFiles As String(), ByVal bcc As String, ByVal addHeader As Boolean)
        Dim client As SmtpClient
        Dim replaceTo As String()
        ' Wait before popping, so the stack is never empty when Pop runs.
        _gate.WaitOne()
        SyncLock _clients
            client = _clients.Pop()
        End SyncLock
        Dim max As Integer
        Dim jb As Integer
        Dim msg As MailMessage = Nothing
        Dim tempFiles As New List(Of String)
        Try
            msg = New MailMessage()
            If _senderName = "" Then
                msg.From = New MailAddress(_fromAddress)
            Else
                msg.From = New MailAddress(_fromAddress, _senderName)
            End If
            If addHeader Then
                msg.Headers.Add("", "" & _fromAddress & "")
            End If
            replaceTo = Split(recipients, ";")
            msg.To.Add(replaceTo(0))
            max = UBound(replaceTo)
            For jb = 1 To max
                Try
                    If replaceTo(jb).Trim() <> "" Then
                        If StrComp(replaceTo(jb).Trim(), replaceTo(0).Trim()) <> 0 Then
                            msg.CC.Add(replaceTo(jb).Trim())
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            msg.Subject = subject
            msg.IsBodyHtml = True
            msg.BodyEncoding = System.Text.Encoding.UTF8
            msg.Body = replaceBody
            If Not String.IsNullOrEmpty(bcc) Then
                msg.Bcc.Add(New MailAddress(bcc))
            End If
            If attachments IsNot Nothing Then
                For Each attachmentPath As String In attachments
                    ' The copy's path is the temp file name with the original file name appended,
                    ' so the attachment ends with the source name; both the placeholder temp file
                    ' and the copy are recorded for deletion.
                    Dim tempFile As String = My.Computer.FileSystem.GetTempFileName() & ""
                    tempFiles.Add(tempFile)
                    tempFile = tempFile & Path.GetFileName(attachmentPath)
                    tempFiles.Add(tempFile)
                    My.Computer.FileSystem.CopyFile(attachmentPath, tempFile)
                    msg.Attachments.Add(New Attachment(tempFile))
                Next
            End If
            client.Send(msg)
        Finally
            ' Disposing the message first releases the attachment streams so the temp files can be
            ' deleted.
            If msg IsNot Nothing Then
                msg.Dispose()
            End If
            For Each f As String In tempFiles
                Try
                    File.Delete(f)
                Catch ex As Exception
                End Try
            Next
            ' The client goes back and the semaphore is released even when sending throws; that
            ' exception still reaches the caller.
            SyncLock _clients
                _clients.Push(client)
            End SyncLock
            _gate.Release()
        End Try
    End Sub

    Private Function ParseHiddenInputs(ByVal textHidden As String) As Dictionary(Of String, String)
        ' Matches only tags with attributes in exactly this order, names of lowercase letters,
        ' digits or brackets, and non-empty values.
        Dim r As Regex = New Regex("<input type=""hidden"" name=""([a-z\[\]0-9]+)"" value=""([^""]+)"" data-_mstaskid=""\d+"" \/>")
        Dim d As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For Each m As Match In r.Matches(textHidden)
            ' A repeated name makes Add throw, which ends the whole parse.
            d.Add(m.Groups(1).Value.Trim(), m.Groups(2).Value.Trim())
        Next
        Return d
    End Function

End Class
