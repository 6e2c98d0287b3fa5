Option Compare Text

Imports System.Net
Imports System.Net.Mail
Imports System.Threading
Imports System.Threading.Tasks

''' <summary>
''' Sends SendEmailForm's support e-mail to the support address (the one its e-mail link uses)
''' through the SMTP server set on the options' e-mail page. The result is a status text: "OK", or
''' "Exception: " and the error.
''' </summary>
Friend Class MailSender2

    Private Const SupportAddress As String = "support@company.example"

    ''' <summary>
    ''' The attachment paths as one text, separated by ";".
    ''' </summary>
    Friend Shared Function JoinAttachmentPaths(ByVal paths As IEnumerable(Of String)) As String
        Return String.Join(";", paths)
    End Function

    Friend Shared Async Function SendEmailAsync(ByVal name As String, ByVal email As String, ByVal subject As String, ByVal body As String,
                                                ByVal attachments As String, ByVal token As CancellationToken) As Task(Of String)
        Try
            Using message As New MailMessage()
                message.From = New MailAddress(email, name)
                message.To.Add(SupportAddress)
                message.Subject = subject
                message.Body = body
                If attachments <> "" Then
                    For Each attachmentPath As String In Split(attachments, ";")
                        If attachmentPath.Trim() <> "" Then message.Attachments.Add(New Attachment(attachmentPath.Trim()))
                    Next
                End If

                Using client As New SmtpClient(CStr(AppModule.ActiveConfig(AppConstants.SettingKey.SmtpServer)), CInt(AppModule.ActiveConfig(AppConstants.SettingKey.SmtpPort)))
                    Dim userName As String = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.SmtpUserName))
                    Dim password As String = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.SmtpPassword))
                    If userName <> "" AndAlso password <> "" Then
                        client.Credentials = New NetworkCredential(userName, password)
                    End If
                    client.EnableSsl = CBool(AppModule.ActiveConfig(AppConstants.SettingKey.SmtpSsl))
                    ' A cancelled token stops the sending, which then ends in the Catch below.
                    Using token.Register(AddressOf client.SendAsyncCancel)
                        Await client.SendMailAsync(message)
                    End Using
                End Using
            End Using
            Return "OK"
        Catch ex As Exception
            Return "Exception: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The error text of a status that SendEmailAsync returned.
    ''' </summary>
    Friend Shared Function GetErrorDetails(ByVal status As String) As String
        If status.StartsWith("Exception: ") Then Return status.Substring(Len("Exception: "))
        Return status
    End Function

End Class
