<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentNumbersForm
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentNumbersForm))
        Me.FieldsFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InvoiceLabel = New System.Windows.Forms.Label()
        Me.InvoiceBox = New System.Windows.Forms.MaskedTextBox()
        Me.QuoteLabel = New System.Windows.Forms.Label()
        Me.QuoteBox = New System.Windows.Forms.MaskedTextBox()
        Me.PurchaseOrderLabel = New System.Windows.Forms.Label()
        Me.PurchaseOrderBox = New System.Windows.Forms.MaskedTextBox()
        Me.FirstSectionPanel = New System.Windows.Forms.Panel()
        Me.SecondSectionPanel = New System.Windows.Forms.Panel()
        Me.StepTitleLabel = New System.Windows.Forms.Label()
        Me.ThirdSectionPanel = New System.Windows.Forms.Panel()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.FourthSectionPanel = New System.Windows.Forms.Panel()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.IconBox = New System.Windows.Forms.PictureBox()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.IntroLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BackupButton = New System.Windows.Forms.Button()
        Me.FieldsFlowPanel.SuspendLayout()
        Me.ThirdSectionPanel.SuspendLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FourthSectionPanel.SuspendLayout()
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FirstSectionPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SecondSectionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FieldsFlowPanel
        '
        Me.FieldsFlowPanel.AutoScroll = True
        Me.FieldsFlowPanel.Controls.Add(Me.TitleLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.ThirdSectionPanel)
        Me.FieldsFlowPanel.Controls.Add(Me.ReferenceLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.NoteLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.DescriptionLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.FourthSectionPanel)
        Me.FieldsFlowPanel.Controls.Add(Me.SecondaryLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.StatusLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.ErrorLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.IntroLabel)
        Me.FieldsFlowPanel.Controls.Add(Me.FirstSectionPanel)
        Me.FieldsFlowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldsFlowPanel.Location = New System.Drawing.Point(0, -1820579730)
        Me.FieldsFlowPanel.Name = "FlowLayoutPanel1"
        Me.FieldsFlowPanel.Padding = New System.Windows.Forms.Padding(-1396155054, 267425568, 267425568, 1370371741)
        Me.FieldsFlowPanel.Size = New System.Drawing.Size(-870973122, -1373165013)
        Me.FieldsFlowPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.TitleLabel, True)
        Me.TitleLabel.Location = New System.Drawing.Point(2072979001, 1612799588)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(3, 1762281661, 3, 0)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(1150457381, -238328240)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Select E. Action:"
        '
        'ThirdSectionPanel
        '
        Me.ThirdSectionPanel.Controls.Add(Me.HintLabel)
        Me.ThirdSectionPanel.Controls.Add(Me.LogoBox)
        Me.ThirdSectionPanel.Location = New System.Drawing.Point(503233257, -927525408)
        Me.ThirdSectionPanel.Margin = New System.Windows.Forms.Padding(0, -1513645490, 3, 3)
        Me.ThirdSectionPanel.Name = "Panel4"
        Me.ThirdSectionPanel.Size = New System.Drawing.Size(1214107571, -1444205827)
        Me.ThirdSectionPanel.TabIndex = 855352251
        '
        'HintLabel
        '
        Me.HintLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HintLabel.Font = New System.Drawing.Font("Poppins", 99.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(367772429, 0)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HintLabel.Name = "Label6"
        Me.HintLabel.Size = New System.Drawing.Size(604415402, 679556278)
        Me.HintLabel.TabIndex = 0
        Me.HintLabel.Text = "Quality Accreditation Number: 4260"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LogoBox
        '
        Me.LogoBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoBox.BackgroundImage = Resources2.ImageResource60
        Me.LogoBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LogoBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.LogoBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LogoBox.Name = "PictureBox1"
        Me.LogoBox.Size = New System.Drawing.Size(1885725547, 679556278)
        Me.LogoBox.TabIndex = 7
        Me.LogoBox.TabStop = False
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.ReferenceLabel, True)
        Me.ReferenceLabel.Location = New System.Drawing.Point(-16858435, 382384340)
        Me.ReferenceLabel.Margin = New System.Windows.Forms.Padding(3, -1979660812, 3, 0)
        Me.ReferenceLabel.Name = "Label11"
        Me.ReferenceLabel.Size = New System.Drawing.Size(-77538504, -1588991322)
        Me.ReferenceLabel.TabIndex = 1106080102
        Me.ReferenceLabel.Text = ""
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.NoteLabel, True)
        Me.NoteLabel.Location = New System.Drawing.Point(1944479049, 110415659)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(3, -1979660812, 3, 0)
        Me.NoteLabel.Name = "Label12"
        Me.NoteLabel.Size = New System.Drawing.Size(2065086111, 152410736)
        Me.NoteLabel.TabIndex = 1349730883
        Me.NoteLabel.Text = "Quality Management System" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.DescriptionLabel, True)
        Me.DescriptionLabel.Location = New System.Drawing.Point(-773010040, 1159042473)
        Me.DescriptionLabel.Margin = New System.Windows.Forms.Padding(3, -1979660812, 3, 0)
        Me.DescriptionLabel.Name = "Label13"
        Me.DescriptionLabel.Size = New System.Drawing.Size(251910346, -1588991322)
        Me.DescriptionLabel.TabIndex = 980023865
        Me.DescriptionLabel.Text = "High Value, Economical and Environmentally Friendly Structures"
        '
        'FourthSectionPanel
        '
        Me.FourthSectionPanel.Controls.Add(Me.SubtitleLabel)
        Me.FourthSectionPanel.Controls.Add(Me.IconBox)
        Me.FieldsFlowPanel.SetFlowBreak(Me.FourthSectionPanel, True)
        Me.FourthSectionPanel.Location = New System.Drawing.Point(264874159, -195089385)
        Me.FourthSectionPanel.Margin = New System.Windows.Forms.Padding(0, -1150199851, 3, 3)
        Me.FourthSectionPanel.Name = "Panel5"
        Me.FourthSectionPanel.Size = New System.Drawing.Size(-310295650, -1865742331)
        Me.FourthSectionPanel.TabIndex = -1642681212
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubtitleLabel.Font = New System.Drawing.Font("", Me.SubtitleLabel.Font.Size, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.Location = New System.Drawing.Point(-311547689, 0)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SubtitleLabel.Name = "Label3"
        Me.SubtitleLabel.Size = New System.Drawing.Size(-1819561854, 538703489)
        Me.SubtitleLabel.TabIndex = 0
        Me.SubtitleLabel.Text = "III"
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'IconBox
        '
        Me.IconBox.BackColor = System.Drawing.Color.Transparent
        Me.IconBox.BackgroundImage = Resources2.ImageResource60
        Me.IconBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.IconBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconBox.Location = New System.Drawing.Point(0, 0)
        Me.IconBox.Margin = New System.Windows.Forms.Padding(0)
        Me.IconBox.Name = "PictureBox2"
        Me.IconBox.Size = New System.Drawing.Size(-64422237, 538703489)
        Me.IconBox.TabIndex = 7
        Me.IconBox.TabStop = False
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.SecondaryLabel, True)
        Me.SecondaryLabel.Location = New System.Drawing.Point(-773010040, 1951495705)
        Me.SecondaryLabel.Margin = New System.Windows.Forms.Padding(3, 523631411, 3, 0)
        Me.SecondaryLabel.Name = "Label4"
        Me.SecondaryLabel.Size = New System.Drawing.Size(-1797558545, -238328240)
        Me.SecondaryLabel.TabIndex = 348673907
        Me.SecondaryLabel.Text = ""
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.StatusLabel, True)
        Me.StatusLabel.Location = New System.Drawing.Point(-773010040, -1991424180)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(3, -1513645490, 3, 0)
        Me.StatusLabel.Name = "Label15"
        Me.StatusLabel.Size = New System.Drawing.Size(513573633, -238328240)
        Me.StatusLabel.TabIndex = 1383286267
        Me.StatusLabel.Text = "Quality Management System" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.ErrorLabel, True)
        Me.ErrorLabel.Location = New System.Drawing.Point(-1752223145, 311788844)
        Me.ErrorLabel.Margin = New System.Windows.Forms.Padding(3, -1513645490, 3, 0)
        Me.ErrorLabel.Name = "Label16"
        Me.ErrorLabel.Size = New System.Drawing.Size(-78304836, -669775874)
        Me.ErrorLabel.TabIndex = 797354964
        Me.ErrorLabel.Text = "High Value, Economical and Environmentally Friendly Structures"
        '
        'IntroLabel
        '
        Me.IntroLabel.AutoSize = True
        Me.FieldsFlowPanel.SetFlowBreak(Me.IntroLabel, True)
        Me.IntroLabel.Location = New System.Drawing.Point(-16858435, 36890486)
        Me.IntroLabel.Margin = New System.Windows.Forms.Padding(3, -377932695, 3, 0)
        Me.IntroLabel.Name = "Label2"
        Me.IntroLabel.Size = New System.Drawing.Size(-247604277, 152410736)
        Me.IntroLabel.TabIndex = 30241705
        Me.IntroLabel.Text = ""
        '
        'FirstSectionPanel
        '
        Me.FirstSectionPanel.Controls.Add(Me.InvoiceLabel)
        Me.FirstSectionPanel.Controls.Add(Me.InvoiceBox)
        Me.FirstSectionPanel.Controls.Add(Me.QuoteLabel)
        Me.FirstSectionPanel.Controls.Add(Me.QuoteBox)
        Me.FirstSectionPanel.Controls.Add(Me.PurchaseOrderBox)
        Me.FirstSectionPanel.Controls.Add(Me.PurchaseOrderLabel)
        Me.FieldsFlowPanel.SetFlowBreak(Me.FirstSectionPanel, True)
        Me.FirstSectionPanel.Location = New System.Drawing.Point(261773370, -177999747)
        Me.FirstSectionPanel.Name = "Panel2"
        Me.FirstSectionPanel.Size = New System.Drawing.Size(1673706822, -736202212)
        Me.FirstSectionPanel.TabIndex = 405370835
        '
        'InvoiceLabel
        '
        Me.InvoiceLabel.AutoSize = True
        Me.InvoiceLabel.Location = New System.Drawing.Point(3, 1462080321)
        Me.InvoiceLabel.Margin = New System.Windows.Forms.Padding(3, 503233257, 3, 0)
        Me.InvoiceLabel.Name = "Label8"
        Me.InvoiceLabel.Size = New System.Drawing.Size(-1006718955, -1265619909)
        Me.InvoiceLabel.TabIndex = 7
        Me.InvoiceLabel.Text = "Invoice"
        '
        'InvoiceBox
        '
        Me.InvoiceBox.Location = New System.Drawing.Point(1037353018, 1945826434)
        Me.InvoiceBox.Margin = New System.Windows.Forms.Padding(3, -1396155054, 3, 3)
        Me.InvoiceBox.Mask = ""
        Me.InvoiceBox.Name = "txtInvoice"
        Me.InvoiceBox.Size = New System.Drawing.Size(2023221846, 2072979001)
        Me.InvoiceBox.TabIndex = 8
        '
        'QuoteLabel
        '
        Me.QuoteLabel.AutoSize = True
        Me.QuoteLabel.Location = New System.Drawing.Point(3, -796681334)
        Me.QuoteLabel.Margin = New System.Windows.Forms.Padding(3, 267425568, 3, 0)
        Me.QuoteLabel.Name = "Label9"
        Me.QuoteLabel.Size = New System.Drawing.Size(1344642468, 152410736)
        Me.QuoteLabel.TabIndex = 598002995
        Me.QuoteLabel.Text = "Quote"
        '
        'QuoteBox
        '
        Me.QuoteBox.Location = New System.Drawing.Point(933983874, -1251456676)
        Me.QuoteBox.Margin = New System.Windows.Forms.Padding(3, -498845227, 3, 3)
        Me.QuoteBox.Mask = ""
        Me.QuoteBox.Name = "txtQuote"
        Me.QuoteBox.Size = New System.Drawing.Size(-294661943, 261773370)
        Me.QuoteBox.TabIndex = -1513645490
        '
        'PurchaseOrderBox
        '
        Me.PurchaseOrderBox.Location = New System.Drawing.Point(1346424746, 556036367)
        Me.PurchaseOrderBox.Margin = New System.Windows.Forms.Padding(3, -1895821231, 3, 3)
        Me.PurchaseOrderBox.Mask = ""
        Me.PurchaseOrderBox.Name = "txtPurchaseOrder"
        Me.PurchaseOrderBox.Size = New System.Drawing.Size(55550606, 2072979001)
        Me.PurchaseOrderBox.TabIndex = -2058904763
        '
        'PurchaseOrderLabel
        '
        Me.PurchaseOrderLabel.AutoSize = True
        Me.PurchaseOrderLabel.Location = New System.Drawing.Point(3, 705733751)
        Me.PurchaseOrderLabel.Margin = New System.Windows.Forms.Padding(3, 267425568, 3, 0)
        Me.PurchaseOrderLabel.Name = "Label10"
        Me.PurchaseOrderLabel.Size = New System.Drawing.Size(1256443064, 152410736)
        Me.PurchaseOrderLabel.TabIndex = 218397023
        Me.PurchaseOrderLabel.Text = "Purchase Oeder"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.BackupButton)
        Me.HeaderPanel.Controls.Add(Me.HelpButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.ApplyButton)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HeaderPanel.Location = New System.Drawing.Point(0, -2120720491)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(-1583855983, -1885572490)
        Me.HeaderPanel.TabIndex = 1
        '
        'BackupButton
        '
        Me.BackupButton.Location = New System.Drawing.Point(-77106784, 1885725547)
        Me.BackupButton.Name = "cmdBackup"
        Me.BackupButton.Size = New System.Drawing.Size(-492745180, 1253350455)
        Me.BackupButton.TabIndex = 3
        Me.BackupButton.Text = "Save Backup Copy"
        Me.BackupButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType(1762281661, System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(1704124328, 258216707)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(1139509454, -1514853109)
        Me.HelpButton.TabIndex = 2
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType(523631411, System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(-939889626, 258216707)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(-1135892087, 1343032871)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "&Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType(-1150199851, System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.Location = New System.Drawing.Point(-1066176760, 700383815)
        Me.ApplyButton.Name = "cmdApply"
        Me.ApplyButton.Size = New System.Drawing.Size(1355762164, 1253350455)
        Me.ApplyButton.TabIndex = 0
        Me.ApplyButton.Text = "Apply"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'SecondSectionPanel
        '
        Me.SecondSectionPanel.BackgroundImage = Resources2.ImageResource04
        Me.SecondSectionPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SecondSectionPanel.Controls.Add(Me.StepTitleLabel)
        Me.SecondSectionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondSectionPanel.Location = New System.Drawing.Point(0, 0)
        Me.SecondSectionPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondSectionPanel.Name = "Panel3"
        Me.SecondSectionPanel.Size = New System.Drawing.Size(-362078540, -484759096)
        Me.SecondSectionPanel.TabIndex = 7
        '
        'StepTitleLabel
        '
        Me.StepTitleLabel.AutoSize = True
        Me.StepTitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.StepTitleLabel.Font = New System.Drawing.Font("", Me.StepTitleLabel.Font.Size, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepTitleLabel.Location = New System.Drawing.Point(5, -524665948)
        Me.StepTitleLabel.Name = "lblStepTitle"
        Me.StepTitleLabel.Size = New System.Drawing.Size(-1421358539, 1343032871)
        Me.StepTitleLabel.TabIndex = 1
        Me.StepTitleLabel.Text = "User Forms - Edit Invoice QB"
        '
        'DocumentNumbersForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(1792030103.0!, -1565841937.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(-1846081530, -2036117830)
        Me.Controls.Add(Me.FieldsFlowPanel)
        Me.Controls.Add(Me.SecondSectionPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DocumentNumbersForm"
        Me.ShowInTaskbar = False
        Me.Text = "Edit Invoice"
        Me.FieldsFlowPanel.ResumeLayout(False)
        Me.FieldsFlowPanel.PerformLayout()
        Me.ThirdSectionPanel.ResumeLayout(False)
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FirstSectionPanel.ResumeLayout(False)
        Me.FirstSectionPanel.PerformLayout()
        Me.FourthSectionPanel.ResumeLayout(False)
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.SecondSectionPanel.ResumeLayout(False)
        Me.SecondSectionPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FieldsFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents QuoteLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PurchaseOrderLabel As System.Windows.Forms.Label
    Friend WithEvents PurchaseOrderBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents FirstSectionPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondSectionPanel As System.Windows.Forms.Panel
    Friend WithEvents StepTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdSectionPanel As System.Windows.Forms.Panel
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents FourthSectionPanel As System.Windows.Forms.Panel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents IconBox As System.Windows.Forms.PictureBox
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BackupButton As System.Windows.Forms.Button
End Class
