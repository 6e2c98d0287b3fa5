'======================================================================================
' Description       : This screen is to allow user to change their License Key.
'======================================================================================
Friend Class LicenseForm

    ''' <summary>
    ''' Height in pixels used while the license group box is hidden. The constructor replaces this
    ''' default with the bottom of ChangeLicenseKeyButton plus a 20-pixel margin plus the title bar
    ''' height.
    ''' </summary>
    Dim v_KeyEntered As Short = 1
    ''' <summary>
    ''' Height in pixels used while the license group box is shown. The constructor replaces this
    ''' default with the bottom of LicenseGroupBox plus the title bar height.
    ''' </summary>
    Dim v_OriginalHeight As Short = 7
    ''' <summary>
    ''' These hold the constructor arguments until Form_Load copies them into the labels and the key
    ''' text box.
    ''' </summary>
    Dim origAppName, origAppVersion, origCurrentLicenseKey, origNotes As String
    ''' <summary>
    ''' When True, Form_Load opens the form with the key entry group hidden.
    ''' </summary>
    Dim flg_DataComplete As Boolean
    ''' <summary>
    ''' Form_Load uses this to enable or disable ChangeLicenseKeyButton.
    ''' </summary>
    Dim flg_AutoKeyComplete As Boolean

    ''' <summary>
    ''' Both heights are measured from the designer layout here, so InitializeComponent must run
    ''' before them. Form_Load is wired by AddHandler rather than a Handles clause.
    ''' </summary>
    Friend Sub New(ByVal strAppName As String, ByVal strAppVersion As String, _
                   ByVal strCurrentLicenseKey As String, ByVal strNotes As String, _
                   ByVal flgValidKey As Boolean, ByVal blnAllowUpdateKey As Boolean)

        ' This call is required by Windows Form Designer.
        InitializeComponent()

        'set properties
        origAppName = strAppName
        origAppVersion = strAppVersion
        origCurrentLicenseKey = strCurrentLicenseKey
        origNotes = strNotes

        flg_DataComplete = flgValidKey
        flg_AutoKeyComplete = blnAllowUpdateKey

        'height down to the buttons
        v_KeyEntered = CShort(Me.ChangeLicenseKeyButton.Top + Me.ChangeLicenseKeyButton.Height + 20 + SystemInformation.CaptionHeight)

        'height down to the license key group
        v_OriginalHeight = CShort(Me.LicenseGroupBox.Top + Me.LicenseGroupBox.Height + SystemInformation.CaptionHeight)

        'load the opening screen event
        AddHandler Me.Load, AddressOf Form_Load

    End Sub

    '-----------------------------------------------------------------------------------
    ' Purpose             : Shows the values the form was opened with. With a valid key the key
    '                       entry fields stay hidden until 'Change License Key' is clicked.
    '-----------------------------------------------------------------------------------
    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Me.AppNameLabel.Text = origAppName
        Me.AppVersionLabel.Text = origAppVersion
        Me.UserNameLabel.Text = origNotes
        Me.LicenseKeyTextBox.Text = origCurrentLicenseKey
        Me.ChangeLicenseKeyButton.Enabled = flg_AutoKeyComplete

        ' The form's Height decides the visible state, so later toggles compare against these
        ' exact values.
        If flg_DataComplete Then
            Me.Height = v_KeyEntered
            Me.LicenseGroupBox.Visible = False
        Else
            Me.Height = v_OriginalHeight
            Me.LicenseGroupBox.Visible = True
        End If

    End Sub

    '-----------------------------------------------------------------------------------
    ' Purpose             : Shows or hides the fields for the entry of a new license key.
    '-----------------------------------------------------------------------------------
    Private Sub ChangeLicenseKeyButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChangeLicenseKeyButton.Click

        ' Expanded is detected only when Height equals v_OriginalHeight exactly. Any other height,
        ' including one left by a manual resize, counts as collapsed, and the next click expands
        ' the form.
        If Me.Height = v_OriginalHeight Then
            Me.Height = v_KeyEntered
            Me.LicenseGroupBox.Visible = False
        Else
            ' The instruction text is set only on the expanding path.
            Me.MessageLabel.Text = "Please enter or paste your Level 1 (L1), Level 2 (L2), Level 3 (L3), Level 4 (L4) key to update your License Key. (To purchase a new one, select Buy License Key)"
            Me.Height = v_OriginalHeight
            Me.LicenseGroupBox.Visible = True
        End If

    End Sub

    Private Sub HelpButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton.Click
        ExcelExportHelper.ReportError(0, "Help")
    End Sub

    Private Sub CloseButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    Private Sub OrderButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OrderButton.Click
        Try
            ' The folder path is handed to the shell. On failure the message shows that path, not
            ' the exception text.
            System.Diagnostics.Process.Start(AppModule.TempFolder)
        Catch ex As Exception
            AppModule.ShowMessage("エラー内容:" & AppModule.TempFolder, MsgBoxStyle.OkOnly Or MsgBoxStyle.DefaultButton2, AppModule.DefaultCaption)
            Exit Sub
        End Try

    End Sub

    Private Sub SaveButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveButton.Click
        Dim strKey As String

        ' A name of only spaces trims to length 0 and is rejected like an empty one.
        If (CInt(Len(Trim(Me.NameTextBox.Text))) < 1) Then
            AppModule.ShowMessage("Please enter the Company Name.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Me.NameTextBox.Focus()
        Else

            strKey = ""
            ' Every "0" and then every "1" is removed from the whole text, since start 1 and count
            ' -1 mean all occurrences. For example, "AB0C1D" becomes "ABCD". Other characters,
            ' spaces included, are kept.
            strKey = Replace(Me.LicenseKeyTextBox.Text, "0", "", 1, -1, CompareMethod.Text)
            strKey = Replace(strKey, "1", "", 1, -1, CompareMethod.Text)

            ' Only the characters left after removing 0 and 1 are counted. A key must leave
            ' exactly 25 of them, or nothing is saved.
            If Len(strKey) <> 25 Then
                AppModule.ShowMessage("Invalid Key" & vbLf & "Reason 1: Number length in valid, please find the valid Key from your purchase detail." & _
                vbLf & "Reason 2: Invalid Key. Contact Support Team" & vbLf & "Reason 3: Product Type of the given key is not exist in the Macro, Contact Support Team" _
                , MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, AppModule.DefaultCaption)
                Me.LicenseKeyTextBox.Focus()
                Exit Sub
            End If

            ' The trimmed company name and the stripped key are written under separate setting
            ' keys, and the form closes only after both writes.
            AppModule.ActiveConfig(AppConstants.SettingKey.Full) = Trim(Me.NameTextBox.Text)
            AppModule.ActiveConfig(AppConstants.SettingKey.Legacy) = strKey
            AppModule.ShowMessage("License Key has been saved.", MsgBoxStyle.Information, AppModule.DefaultCaption)
            Me.Close()

        End If

    End Sub

    Private Sub SupportButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SupportButton.Click
        ' ShowDialog blocks until the email form is closed, and this form waits until then.
        Dim emailForm As New SendEmailForm
        emailForm.ShowDialog()
    End Sub

    Private Sub WebButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WebButton.Click
        Try
            ' The PortText value is handed to the shell to open. Any exception is reported with
            ' its message, and the handler returns.
            System.Diagnostics.Process.Start(AppModule.PortText)
        Catch ex As Exception
            AppModule.ShowMessage("エラー内容:" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.DefaultButton2, AppModule.DefaultCaption)
            Exit Sub
        End Try

    End Sub

    Private Sub LicenseKeyTextBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim UserInput As Integer
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))

        ' Lower-case ASCII letters are shifted to upper case by subtracting 32. For example, 'a'
        ' (97) becomes 'A' (65).
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = CShort(KeyAscii - 32)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        ' The trimmed length is the count of characters already typed, used below to spot group
        ' boundaries.
        UserInput = Len(Trim(Me.LicenseKeyTextBox.Text))

        ' Digits 48 to 57 pass. A space counts as a separator only when the trimmed text already
        ' holds 5, 10, 15 or 20 characters, which are the ends of five-character groups. Every
        ' other character sets KeyAscii to 0.
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            'allowed character
        ElseIf KeyAscii <> Keys.Space Then
            KeyAscii = 0
        ElseIf UserInput = 5 Or UserInput = 10 Or UserInput = 15 Or UserInput = 20 Then
            'separator at a group boundary
        Else
            KeyAscii = 0
        End If

    End Sub
End Class
