<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendEmailForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendEmailForm))
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.SubjectLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.SubjectBox = New System.Windows.Forms.TextBox()
        Me.MessageBox = New System.Windows.Forms.TextBox()
        Me.EmailLink = New System.Windows.Forms.LinkLabel()
        Me.SendEmailButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.EmailCaptionLabel = New System.Windows.Forms.Label()
        Me.NameCaptionLabel = New System.Windows.Forms.Label()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.AttachedLabel = New System.Windows.Forms.Label()
        Me.AttachedFilesList = New System.Windows.Forms.ListBox()
        Me.AddCurrentFileButton = New System.Windows.Forms.Button()
        Me.DeleteFileButton = New System.Windows.Forms.Button()
        Me.AddFileButton = New System.Windows.Forms.Button()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.EmailTab = New System.Windows.Forms.TabPage()
        Me.AttachmentsTab = New System.Windows.Forms.TabPage()
        Me.BottomPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.EmailTab.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.AttachmentsTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeadingLabel
        '
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingLabel.Location = New System.Drawing.Point(80, 0)
        Me.HeadingLabel.Name = "HeadingLabel"
        Me.HeadingLabel.Size = New System.Drawing.Size(451, 60)
        Me.HeadingLabel.TabIndex = 0
        Me.HeadingLabel.Text = resources.GetString("HeadingLabel.Text")
        Me.HeadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SubjectLabel
        '
        Me.SubjectLabel.AutoSize = True
        Me.SubjectLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubjectLabel.Location = New System.Drawing.Point(6, 4)
        Me.SubjectLabel.Name = "SubjectLabel"
        Me.SubjectLabel.Size = New System.Drawing.Size(43, 13)
        Me.SubjectLabel.TabIndex = 1
        Me.SubjectLabel.Text = "Subject"
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Location = New System.Drawing.Point(6, 90)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(50, 13)
        Me.MessageLabel.TabIndex = 2
        Me.MessageLabel.Text = "Message"
        '
        'SubjectBox
        '
        Me.SubjectBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubjectBox.Location = New System.Drawing.Point(9, 20)
        Me.SubjectBox.Name = "SubjectBox"
        Me.SubjectBox.Size = New System.Drawing.Size(505, 20)
        Me.SubjectBox.TabIndex = 0
        '
        'MessageBox
        '
        Me.MessageBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageBox.Location = New System.Drawing.Point(9, 106)
        Me.MessageBox.Multiline = True
        Me.MessageBox.Name = "MessageBox"
        Me.MessageBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MessageBox.Size = New System.Drawing.Size(505, 196)
        Me.MessageBox.TabIndex = 3
        '
        'EmailLink
        '
        Me.EmailLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EmailLink.AutoSize = True
        Me.EmailLink.BackColor = System.Drawing.Color.Transparent
        Me.EmailLink.Location = New System.Drawing.Point(2, 14)
        Me.EmailLink.Name = "EmailLink"
        Me.EmailLink.Size = New System.Drawing.Size(269, 13)
        Me.EmailLink.TabIndex = 0
        Me.EmailLink.TabStop = True
        Me.EmailLink.Text = "Informasjonen er ikke personlig og sendes til våre servere"
        '
        'SendEmailButton
        '
        Me.SendEmailButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SendEmailButton.Location = New System.Drawing.Point(328, 7)
        Me.SendEmailButton.Name = "SendEmailButton"
        Me.SendEmailButton.Size = New System.Drawing.Size(90, 26)
        Me.SendEmailButton.TabIndex = 1
        Me.SendEmailButton.Text = "Send epost"
        Me.SendEmailButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(424, 7)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(100, 26)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Lukk skjema"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'EmailCaptionLabel
        '
        Me.EmailCaptionLabel.AutoSize = True
        Me.EmailCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.EmailCaptionLabel.Location = New System.Drawing.Point(200, 47)
        Me.EmailCaptionLabel.Name = "EmailCaptionLabel"
        Me.EmailCaptionLabel.Size = New System.Drawing.Size(67, 13)
        Me.EmailCaptionLabel.TabIndex = 5
        Me.EmailCaptionLabel.Text = "Din epostadr"
        '
        'NameCaptionLabel
        '
        Me.NameCaptionLabel.AutoSize = True
        Me.NameCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameCaptionLabel.Location = New System.Drawing.Point(6, 47)
        Me.NameCaptionLabel.Name = "NameCaptionLabel"
        Me.NameCaptionLabel.Size = New System.Drawing.Size(59, 13)
        Me.NameCaptionLabel.TabIndex = 4
        Me.NameCaptionLabel.Text = "Navn (feks)"
        '
        'EmailBox
        '
        Me.EmailBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailBox.Location = New System.Drawing.Point(203, 63)
        Me.EmailBox.Name = "EmailBox"
        Me.EmailBox.Size = New System.Drawing.Size(311, 20)
        Me.EmailBox.TabIndex = 2
        '
        'NameBox
        '
        Me.NameBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NameBox.Location = New System.Drawing.Point(9, 63)
        Me.NameBox.Name = "NameBox"
        Me.NameBox.Size = New System.Drawing.Size(180, 20)
        Me.NameBox.TabIndex = 1
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.Transparent
        Me.LeftPanel.BackgroundImage = Resources2.ImageResource24
        Me.LeftPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(80, 60)
        Me.LeftPanel.TabIndex = 1
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.EmailLink)
        Me.BottomPanel.Controls.Add(Me.SendEmailButton)
        Me.BottomPanel.Controls.Add(Me.CloseButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 404)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(531, 40)
        Me.BottomPanel.TabIndex = 7
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.Controls.Add(Me.HeadingLabel)
        Me.TopPanel.Controls.Add(Me.LeftPanel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(531, 60)
        Me.TopPanel.TabIndex = 13
        '
        'AttachedLabel
        '
        Me.AttachedLabel.AutoSize = True
        Me.AttachedLabel.BackColor = System.Drawing.Color.Transparent
        Me.AttachedLabel.Location = New System.Drawing.Point(6, 14)
        Me.AttachedLabel.Name = "AttachedLabel"
        Me.AttachedLabel.Size = New System.Drawing.Size(76, 13)
        Me.AttachedLabel.TabIndex = 4
        Me.AttachedLabel.Text = "Vedleggsfil(er)"
        '
        'AttachedFilesList
        '
        Me.AttachedFilesList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AttachedFilesList.FormattingEnabled = True
        Me.AttachedFilesList.ItemHeight = 13
        Me.AttachedFilesList.Location = New System.Drawing.Point(9, 72)
        Me.AttachedFilesList.Name = "AttachedFilesList"
        Me.AttachedFilesList.Size = New System.Drawing.Size(505, 238)
        Me.AttachedFilesList.TabIndex = 0
        '
        'AddCurrentFileButton
        '
        Me.AddCurrentFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddCurrentFileButton.Location = New System.Drawing.Point(236, 40)
        Me.AddCurrentFileButton.Name = "AddCurrentFileButton"
        Me.AddCurrentFileButton.Size = New System.Drawing.Size(207, 26)
        Me.AddCurrentFileButton.TabIndex = 1
        Me.AddCurrentFileButton.Text = "Legg til åpen fil i Excel"
        Me.AddCurrentFileButton.UseVisualStyleBackColor = True
        '
        'DeleteFileButton
        '
        Me.DeleteFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteFileButton.Location = New System.Drawing.Point(447, 40)
        Me.DeleteFileButton.Name = "DeleteFileButton"
        Me.DeleteFileButton.Size = New System.Drawing.Size(67, 26)
        Me.DeleteFileButton.TabIndex = 3
        Me.DeleteFileButton.Text = "Slett"
        Me.DeleteFileButton.UseVisualStyleBackColor = True
        '
        'AddFileButton
        '
        Me.AddFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddFileButton.Location = New System.Drawing.Point(9, 40)
        Me.AddFileButton.Name = "AddFileButton"
        Me.AddFileButton.Size = New System.Drawing.Size(101, 26)
        Me.AddFileButton.TabIndex = 2
        Me.AddFileButton.Text = "Legg til fil"
        Me.AddFileButton.UseVisualStyleBackColor = True
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.EmailTab)
        Me.MainTabs.Controls.Add(Me.AttachmentsTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(0, 60)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(531, 344)
        Me.MainTabs.TabIndex = 14
        '
        'EmailTab
        '
        Me.EmailTab.Controls.Add(Me.SubjectLabel)
        Me.EmailTab.Controls.Add(Me.NameBox)
        Me.EmailTab.Controls.Add(Me.SubjectBox)
        Me.EmailTab.Controls.Add(Me.EmailCaptionLabel)
        Me.EmailTab.Controls.Add(Me.EmailBox)
        Me.EmailTab.Controls.Add(Me.MessageLabel)
        Me.EmailTab.Controls.Add(Me.MessageBox)
        Me.EmailTab.Controls.Add(Me.NameCaptionLabel)
        Me.EmailTab.Location = New System.Drawing.Point(4, 22)
        Me.EmailTab.Name = "EmailTab"
        Me.EmailTab.Padding = New System.Windows.Forms.Padding(3)
        Me.EmailTab.Size = New System.Drawing.Size(523, 318)
        Me.EmailTab.TabIndex = 0
        Me.EmailTab.Text = "Send Brukerveiledning"
        Me.EmailTab.UseVisualStyleBackColor = True
        '
        'AttachmentsTab
        '
        Me.AttachmentsTab.Controls.Add(Me.AddFileButton)
        Me.AttachmentsTab.Controls.Add(Me.AttachedFilesList)
        Me.AttachmentsTab.Controls.Add(Me.AttachedLabel)
        Me.AttachmentsTab.Controls.Add(Me.DeleteFileButton)
        Me.AttachmentsTab.Controls.Add(Me.AddCurrentFileButton)
        Me.AttachmentsTab.Location = New System.Drawing.Point(4, 22)
        Me.AttachmentsTab.Name = "AttachmentsTab"
        Me.AttachmentsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AttachmentsTab.Size = New System.Drawing.Size(523, 318)
        Me.AttachmentsTab.TabIndex = 1
        Me.AttachmentsTab.Text = "Send Epost"
        Me.AttachmentsTab.UseVisualStyleBackColor = True
        '
        'SendEmailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(531, 444)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(547, 482)
        Me.Name = "SendEmailForm"
        Me.Text = "Send epost"
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.EmailTab.ResumeLayout(False)
        Me.EmailTab.PerformLayout()
        Me.AttachmentsTab.ResumeLayout(False)
        Me.AttachmentsTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectBox As System.Windows.Forms.TextBox
    Friend WithEvents MessageBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLink As System.Windows.Forms.LinkLabel
    Friend WithEvents SendEmailButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents EmailCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents AttachedLabel As System.Windows.Forms.Label
    Friend WithEvents AttachedFilesList As System.Windows.Forms.ListBox
    Friend WithEvents AddCurrentFileButton As System.Windows.Forms.Button
    Friend WithEvents DeleteFileButton As System.Windows.Forms.Button
    Friend WithEvents AddFileButton As System.Windows.Forms.Button
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents EmailTab As System.Windows.Forms.TabPage
    Friend WithEvents AttachmentsTab As System.Windows.Forms.TabPage
End Class
