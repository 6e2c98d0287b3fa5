<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseForm))
        Me.AppVersionLabel = New System.Windows.Forms.Label()
        Me.AppNameLabel = New System.Windows.Forms.Label()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.LicenseGroupBox = New System.Windows.Forms.GroupBox()
        Me.KeyPanel = New System.Windows.Forms.Panel()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OrderButton = New System.Windows.Forms.Button()
        Me.LicenseKeyTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.KeyLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserCaptionLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.WebButton = New System.Windows.Forms.Button()
        Me.SupportButton = New System.Windows.Forms.Button()
        Me.ChangeLicenseKeyButton = New System.Windows.Forms.Button()
        Me.LicenseGroupBox.SuspendLayout()
        Me.KeyPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(554, 120)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(75, 24)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'SupportButton
        '
        Me.SupportButton.Location = New System.Drawing.Point(4, 120)
        Me.SupportButton.Name = "cmdSupport"
        Me.SupportButton.Size = New System.Drawing.Size(75, 24)
        Me.SupportButton.TabIndex = 7
        Me.SupportButton.Text = "Support"
        Me.SupportButton.UseVisualStyleBackColor = True
        '
        'WebButton
        '
        Me.WebButton.Location = New System.Drawing.Point(85, 120)
        Me.WebButton.Name = "cmdWeb"
        Me.WebButton.Size = New System.Drawing.Size(75, 25)
        Me.WebButton.TabIndex = 8
        Me.WebButton.Text = "Web Site"
        Me.WebButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(166, 120)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(75, 25)
        Me.HelpButton.TabIndex = 9
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'ChangeLicenseKeyButton
        '
        Me.ChangeLicenseKeyButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ChangeLicenseKeyButton.Location = New System.Drawing.Point(424, 120)
        Me.ChangeLicenseKeyButton.Name = "cmdChangeLicenseKey"
        Me.ChangeLicenseKeyButton.Size = New System.Drawing.Size(122, 24)
        Me.ChangeLicenseKeyButton.TabIndex = 11
        Me.ChangeLicenseKeyButton.Text = "Change License Key"
        Me.ChangeLicenseKeyButton.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackgroundImage = Resources2.ImageResource04
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HeaderPanel.Controls.Add(Me.AppVersionLabel)
        Me.HeaderPanel.Controls.Add(Me.AppNameLabel)
        Me.HeaderPanel.Controls.Add(Me.PictureBoxLogo)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(640, 60)
        Me.HeaderPanel.TabIndex = 2
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxLogo.BackgroundImage = Resources2.ImageResource03
        Me.PictureBoxLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBoxLogo.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxLogo.Name = "PictureBox1"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(110, 60)
        Me.PictureBoxLogo.TabIndex = 0
        Me.PictureBoxLogo.TabStop = False
        '
        'AppNameLabel
        '
        Me.AppNameLabel.AutoSize = True
        Me.AppNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.AppNameLabel.Font = New System.Drawing.Font("Tahoma", 19.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AppNameLabel.Location = New System.Drawing.Point(116, 9)
        Me.AppNameLabel.Name = "lblAppName"
        Me.AppNameLabel.Size = New System.Drawing.Size(275, 32)
        Me.AppNameLabel.TabIndex = 1
        Me.AppNameLabel.Text = "CHANGE LICENSE KEY"
        '
        'AppVersionLabel
        '
        Me.AppVersionLabel.AutoSize = True
        Me.AppVersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.AppVersionLabel.Location = New System.Drawing.Point(80, 42)
        Me.AppVersionLabel.Name = "lblAppVer"
        Me.AppVersionLabel.Size = New System.Drawing.Size(70, 15)
        Me.AppVersionLabel.TabIndex = 2
        Me.AppVersionLabel.Text = "AppVersion"
        '
        'UserCaptionLabel
        '
        Me.UserCaptionLabel.AutoSize = True
        Me.UserCaptionLabel.Location = New System.Drawing.Point(330, 68)
        Me.UserCaptionLabel.Name = "Label2"
        Me.UserCaptionLabel.Size = New System.Drawing.Size(88, 13)
        Me.UserCaptionLabel.TabIndex = 3
        Me.UserCaptionLabel.Text = "Current Version: "
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameLabel.Location = New System.Drawing.Point(12, 66)
        Me.UserNameLabel.Name = "lblUserName"
        Me.UserNameLabel.Size = New System.Drawing.Size(59, 15)
        Me.UserNameLabel.TabIndex = 4
        Me.UserNameLabel.Text = "UserName"
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.InfoLabel)
        Me.ButtonPanel.Location = New System.Drawing.Point(15, 88)
        Me.ButtonPanel.Name = "Panel2"
        Me.ButtonPanel.Size = New System.Drawing.Size(610, 28)
        Me.ButtonPanel.TabIndex = 10
        '
        'InfoLabel
        '
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoLabel.Location = New System.Drawing.Point(0, 0)
        Me.InfoLabel.Name = "Label3"
        Me.InfoLabel.Size = New System.Drawing.Size(610, 28)
        Me.InfoLabel.TabIndex = 5
        Me.InfoLabel.Text = resources.GetString("Label3.Text")
        '
        'LicenseGroupBox
        '
        Me.LicenseGroupBox.BackgroundImage = Resources2.ImageResource04
        Me.LicenseGroupBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LicenseGroupBox.Controls.Add(Me.KeyPanel)
        Me.LicenseGroupBox.Controls.Add(Me.PromptLabel)
        Me.LicenseGroupBox.Controls.Add(Me.SaveButton)
        Me.LicenseGroupBox.Controls.Add(Me.LicenseKeyTextBox)
        Me.LicenseGroupBox.Controls.Add(Me.OrderButton)
        Me.LicenseGroupBox.Controls.Add(Me.NameTextBox)
        Me.LicenseGroupBox.Controls.Add(Me.NameLabel)
        Me.LicenseGroupBox.Controls.Add(Me.KeyLabel)
        Me.LicenseGroupBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LicenseGroupBox.Location = New System.Drawing.Point(0, 153)
        Me.LicenseGroupBox.Name = "GroupBox1"
        Me.LicenseGroupBox.Size = New System.Drawing.Size(640, 110)
        Me.LicenseGroupBox.TabIndex = 14
        Me.LicenseGroupBox.TabStop = False
        '
        'KeyPanel
        '
        Me.KeyPanel.BackColor = System.Drawing.Color.Transparent
        Me.KeyPanel.Controls.Add(Me.MessageLabel)
        Me.KeyPanel.Location = New System.Drawing.Point(9, 14)
        Me.KeyPanel.Name = "Panel3"
        Me.KeyPanel.Size = New System.Drawing.Size(620, 18)
        Me.KeyPanel.TabIndex = 0
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageLabel.Location = New System.Drawing.Point(0, 0)
        Me.MessageLabel.Name = "lblMsg"
        Me.MessageLabel.Size = New System.Drawing.Size(620, 18)
        Me.MessageLabel.TabIndex = 27
        Me.MessageLabel.Text = "Valid License Key. To change License Key, select 'Change License Key'"
        '
        'PromptLabel
        '
        Me.PromptLabel.AutoSize = True
        Me.PromptLabel.BackColor = System.Drawing.Color.Transparent
        Me.PromptLabel.Location = New System.Drawing.Point(10, 40)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(15, 13)
        Me.PromptLabel.TabIndex = 2
        Me.PromptLabel.Text = "N"
        '
        'LicenseKeyTextBox
        '
        Me.LicenseKeyTextBox.Location = New System.Drawing.Point(95, 37)
        Me.LicenseKeyTextBox.Name = "txtKey"
        Me.LicenseKeyTextBox.Size = New System.Drawing.Size(230, 23)
        Me.LicenseKeyTextBox.TabIndex = 3
        '
        'OrderButton
        '
        Me.OrderButton.Location = New System.Drawing.Point(340, 36)
        Me.OrderButton.Name = "cmdOrder"
        Me.OrderButton.Size = New System.Drawing.Size(126, 24)
        Me.OrderButton.TabIndex = 4
        Me.OrderButton.Text = "Buy License Key"
        Me.OrderButton.UseVisualStyleBackColor = True
        '
        'KeyLabel
        '
        Me.KeyLabel.AutoSize = True
        Me.KeyLabel.BackColor = System.Drawing.Color.Transparent
        Me.KeyLabel.Location = New System.Drawing.Point(10, 67)
        Me.KeyLabel.Name = "Label5"
        Me.KeyLabel.Size = New System.Drawing.Size(79, 13)
        Me.KeyLabel.TabIndex = 14
        Me.KeyLabel.Text = "Company Name"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(95, 64)
        Me.NameTextBox.Name = "txtName"
        Me.NameTextBox.Size = New System.Drawing.Size(230, 20)
        Me.NameTextBox.TabIndex = 38
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(95, 88)
        Me.NameLabel.Name = "Label6"
        Me.NameLabel.Size = New System.Drawing.Size(285, 15)
        Me.NameLabel.TabIndex = 16
        Me.NameLabel.Text = "(Check with your email address) OR Dealer Name (Check with your dealer)"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(554, 64)
        Me.SaveButton.Name = "cmdSave"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 12
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'LicenseForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(640, 263)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.ChangeLicenseKeyButton)
        Me.Controls.Add(Me.WebButton)
        Me.Controls.Add(Me.SupportButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.LicenseGroupBox)
        Me.Controls.Add(Me.UserNameLabel)
        Me.Controls.Add(Me.UserCaptionLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.KeyPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.LicenseGroupBox.ResumeLayout(False)
        Me.LicenseGroupBox.PerformLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents AppNameLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents AppVersionLabel As System.Windows.Forms.Label
    Friend WithEvents UserCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SupportButton As System.Windows.Forms.Button
    Friend WithEvents WebButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents ChangeLicenseKeyButton As System.Windows.Forms.Button
    Friend WithEvents OrderButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents LicenseGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents KeyPanel As System.Windows.Forms.Panel
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents LicenseKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
End Class
