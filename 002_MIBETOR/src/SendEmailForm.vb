' Collects a sender's address, name, subject, message and attachment paths, then sends them
' through MailSender2 and reports the outcome in a message box. On load, the address and name
' fields are filled from AppModule.ActiveConfig, and each send attempt that passes validation
' writes them back. The attachment list box holds full paths and is the only source of
' attachments. Files reach it from a file dialog or from the active Excel workbook, which may also
' bring in its linked data file. A second path skips the form fields and opens the default mail
' client with a generated diagnostic text.
Option Compare Text

Imports System.IO
Imports System.Text


Partial Class SendEmailForm

    Public Sub New()
        InitializeComponent()
        ' The Load handler is attached here rather than by a Handles clause, so it runs only for
        ' instances built through this constructor.
        AddHandler MyBase.Load, AddressOf SendEmailForm_Load
    End Sub

    Private Sub SendEmailForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' The address and name stored by the last send are offered again.
        Me.EmailBox.Text = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Full))
        Me.NameBox.Text = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Legacy))
    End Sub

    ''' <summary>
    ''' Builds the diagnostic body from the stored address and name settings, not from the text
    ''' boxes, so unsaved edits in the form are not included.
    ''' </summary>
    Private Function LagFeilrapporteringsBeskjed() As String
        Dim strFull As String
        Dim strLegacy As String
        Dim strBeskjedTilEpost As New StringBuilder()

        strBeskjedTilEpost.AppendLine("Feilsituasjonsrapportering:")
        strBeskjedTilEpost.AppendLine(AppModule.DefaultCaption & ", Versjon: " & AppModule.BuildVersionString())
        strBeskjedTilEpost.AppendLine("Operativsystem: " & My.Computer.Info.OSFullName & ", Versjon: " & _
                                      My.Computer.Info.OSVersion)
        ' The bitness comes from IntPtr.Size, which describes this process rather than the Excel
        ' installation; a size of 8 gives "Excel <version> 64 bit". IIf returns Object, hence the
        ' CStr.
        strBeskjedTilEpost.AppendLine(CStr("Excel " & ExcelExportHelper.ExcelApplication.Version & IIf(IntPtr.Size = 8, " 64 bit", " 32 bit")))
        strBeskjedTilEpost.AppendLine(".NET: " & System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion)

        strFull = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Full))
        strLegacy = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Legacy))
        strBeskjedTilEpost.AppendLine("Epost: " & strFull)
        strBeskjedTilEpost.AppendLine("Navn: " & strLegacy)
        Return strBeskjedTilEpost.ToString
    End Function

    ''' <summary>
    ''' Validation stops at the first empty field in the order address, name, message, and focuses
    ''' that box. Subject and attachments may be empty.
    ''' </summary>
    Private Async Sub SendEmailButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendEmailButton.Click
        Dim sendSucceeded As Boolean

        Dim strMessage As String = Me.MessageBox.Text.Trim

        Dim strSenderEmail As String = Me.EmailBox.Text.Trim
        ' Only trailing spaces are removed from the name, so leading spaces are kept and also
        ' stored in the settings.
        Dim strSenderName As String = Me.NameBox.Text.TrimEnd
        Dim strSubject As String = Me.SubjectBox.Text.Trim
        Dim strAttachedFiles As String = Nothing
        sendSucceeded = False

        If strSenderEmail = "" Then
            AppModule.ShowMessage("Skriv inn epostadressen din, takk!", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Me.EmailBox.Focus()
            Exit Sub
        ElseIf strSenderName = "" Then
            AppModule.ShowMessage("Skriv inn navnet ditt, takk!", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Me.NameBox.Focus()
            Exit Sub
        ElseIf strMessage = "" Then
            AppModule.ShowMessage("Skriv inn meldingen din, takk!", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Me.MessageBox.Focus()
            Exit Sub
        End If

        ' The settings are written before sending, so they are remembered even when the send later
        ' fails or throws.
        AppModule.ActiveConfig(AppConstants.SettingKey.Full) = strSenderEmail
        AppModule.ActiveConfig(AppConstants.SettingKey.Legacy) = strSenderName

        Try
            Me.UseWaitCursor = True

            ' With no attachments, strAttachedFiles stays Nothing rather than an empty joined
            ' string.
            If Not Me.AttachedFilesList.Items.Count <= 0 Then
                strAttachedFiles = MailSender2.JoinAttachmentPaths(Me.AttachedFilesList.Items.Cast(Of String)())
            End If

            AppModule.InvokeOnMainForm("Sender epost...")
            Dim tokenSource = New System.Threading.CancellationTokenSource()
            Dim cancellationToken = tokenSource.Token

            Dim strStatus As String = Await MailSender2.SendEmailAsync(strSenderName, strSenderEmail, strSubject, _
                                                                      strMessage, strAttachedFiles, cancellationToken)
            ' The status is matched by substring, and "OK" is tested first, so a status containing
            ' both "OK" and "Exception" counts as success.
            If strStatus.Contains("OK") Then
                MsgBox("Eposten er sendt. Takk!", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                sendSucceeded = True
            ElseIf cancellationToken.IsCancellationRequested And strStatus.Contains("Exception") Then
                MsgBox("Sendingen ble avbrutt.", MsgBoxStyle.Information, AppModule.DefaultCaption)
            Else
                MsgBox("Eposten kunne ikke sendes: " & MailSender2.GetErrorDetails(strStatus), MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            End If

        Catch ex As Exception
            MsgBox("Uventet feil: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
        Finally
            ' Clearing the main form's status text and the wait cursor in Finally restores both
            ' after success, failure or an exception.
            AppModule.InvokeOnMainForm("")
            Me.UseWaitCursor = False
            ' The form closes only after a confirmed send, so after a failure the user can retry
            ' with all inputs still in place.
            If sendSucceeded Then Me.Close()
        End Try

    End Sub

    Private Async Sub EmailLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles EmailLink.LinkClicked
        Try
            Dim strErrMeldingen As String = Me.LagFeilrapporteringsBeskjed()
            ' Escaping keeps the line breaks and any "&" or "=" in the text from being read as
            ' mailto syntax. For example, each CR LF pair from AppendLine becomes "%0D%0A".
            strErrMeldingen = Uri.EscapeDataString(strErrMeldingen)
            Await AsyncLauncher.StartProcessAsync("mailto:support@company.example?subject=" & AppModule.DefaultCaption & "&body=" & strErrMeldingen)
        Catch ex As Exception
            AppModule.ShowMessage("Feil, kunne ikke sende epost automatisk: " & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End Try
    End Sub

    Private Async Sub PortalLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Await AsyncLauncher.StartProcessAsync(AppModule.PortText)
        Catch ex As Exception
            MsgBox("Kunne ikke åpne lenken: " & ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub AddCurrentFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddCurrentFileButton.Click
        Dim strLinkedFile As String = ""
        Dim strFileName As String
        Try
            ' The workbook file name is the key into ReportConfigs, and that same name is also
            ' what gets added to the attachment list.
            strFileName = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveWorkbook)

            If Not ExcelExportHelper.ReportConfigs.ContainsKey(strFileName) Then
                AppModule.ShowMessage("Den åpne arbeidsboken er ikke registrert og kan ikke legges til.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Exit Sub
            End If

            strLinkedFile = ""
            ' Only workbooks whose storage mode is SeparateFile have a linked file to add as well.
            If ExcelExportHelper.ReportConfigs(strFileName).LoadValue(AppConstants.SettingKey2.Storage) = AppConstants.StorageMode.SeparateFile Then
                strLinkedFile = CStr(ExcelExportHelper.ReportConfigs(strFileName).LoadValue(AppConstants.SettingKey2.FileName))
            End If

            If Not Me.AttachedFilesList.Items.Contains(strFileName) Then Me.AttachedFilesList.Items.Add(strFileName)

            If strLinkedFile <> "" Then
                ' A linked name without a backslash is taken as relative to the workbook's folder.
                ' For example, workbook C:\Data\a.xlsx with link b.dat adds C:\Data\b.dat.
                If InStr(strLinkedFile, "\", CompareMethod.Text) = 0 Then
                    If Not Me.AttachedFilesList.Items.Contains(Path.Combine(Path.GetDirectoryName(strFileName), strLinkedFile)) Then Me.AttachedFilesList.Items.Add(Path.Combine(Path.GetDirectoryName(strFileName), strLinkedFile))
                ElseIf Not Me.AttachedFilesList.Items.Contains(strLinkedFile) Then
                    Me.AttachedFilesList.Items.Add(strLinkedFile)
                End If
            End If
        Catch ex As Exception
            ' Any failure here, such as having no active workbook, is passed to FormatErrorMessage
            ' instead of reaching the user unhandled.
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

    Private Sub AddFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddFileButton.Click
        Dim dlgOpenFile As New OpenFileDialog()
        Try
            dlgOpenFile.CheckFileExists = True
            dlgOpenFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            dlgOpenFile.Multiselect = True
            If dlgOpenFile.ShowDialog() <> DialogResult.OK Then Exit Sub

            For Each strFileItem As String In dlgOpenFile.FileNames
                ' Items.Contains uses string equality, which is case-sensitive, so the same path
                ' typed with different casing would be added twice.
                If Not Me.AttachedFilesList.Items.Contains(strFileItem) Then Me.AttachedFilesList.Items.Add(strFileItem)
            Next
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        Finally
            ' Finally also runs when the dialog is cancelled and Exit Sub leaves early, so the
            ' dialog is always disposed.
            dlgOpenFile.Dispose()
        End Try
    End Sub

    Private Sub DeleteFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteFileButton.Click
        ' Only the single selected entry is removed; SelectedIndex is -1 when nothing is selected.
        If Me.AttachedFilesList.SelectedIndex >= 0 Then
            Me.AttachedFilesList.Items.RemoveAt(Me.AttachedFilesList.SelectedIndex)
        Else
            AppModule.ShowMessage("Velg en fil i listen først.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End If
    End Sub

End Class
