<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompactDatabaseForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompactDatabaseForm))
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DatabasePathBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.DatabaseLabel = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.CompactButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ButtonFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.FooterPanel.SuspendLayout()
        Me.ButtonFlowPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.PromptLabel.AutoSize = True
        Me.ButtonFlowPanel.SetFlowBreak(Me.PromptLabel, True)
        Me.PromptLabel.Location = New System.Drawing.Point(23, 20)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(319, 13)
        Me.PromptLabel.TabIndex = 0
        Me.PromptLabel.Text = "The current Path reference is invalid. Please browse to a new location."
        '
        'Label2
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(23, 99)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(3, 20, 3, 0)
        Me.StatusLabel.Name = "Label2"
        Me.StatusLabel.Size = New System.Drawing.Size(287, 13)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = "Database (.MDB, 2003 Version) location for the PRIRATEC:"
        '
        'txtDB
        '
        Me.DatabasePathBox.Location = New System.Drawing.Point(23, 118)
        Me.DatabasePathBox.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.DatabasePathBox.Name = "txtDB"
        Me.DatabasePathBox.ReadOnly = True
        Me.DatabasePathBox.Size = New System.Drawing.Size(549, 20)
        Me.DatabasePathBox.TabIndex = 0
        '
        'cmdBrowse
        '
        Me.ButtonFlowPanel.SetFlowBreak(Me.BrowseButton, True)
        Me.BrowseButton.Location = New System.Drawing.Point(578, 118)
        Me.BrowseButton.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.BrowseButton.Name = "cmdBrowse"
        Me.BrowseButton.Size = New System.Drawing.Size(103, 21)
        Me.BrowseButton.TabIndex = 1
        Me.BrowseButton.Text = "Browse..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.DatabaseLabel.AutoSize = True
        Me.ButtonFlowPanel.SetFlowBreak(Me.DatabaseLabel, True)
        Me.DatabaseLabel.Location = New System.Drawing.Point(23, 43)
        Me.DatabaseLabel.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.DatabaseLabel.Name = "Label3"
        Me.DatabaseLabel.Size = New System.Drawing.Size(252, 13)
        Me.DatabaseLabel.TabIndex = 4
        Me.DatabaseLabel.Text = "You MUST Backup you database before you continue."
        '
        'Panel1
        '
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Controls.Add(Me.CloseButton)
        Me.FooterPanel.Controls.Add(Me.CompactButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 418)
        Me.FooterPanel.Name = "Panel1"
        Me.FooterPanel.Size = New System.Drawing.Size(949, 31)
        Me.FooterPanel.TabIndex = 5
        '
        'cmdClose
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(759, 3)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(185, 23)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'cmdCompact
        '
        Me.CompactButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CompactButton.Location = New System.Drawing.Point(3, 3)
        Me.CompactButton.Name = "cmdCompact"
        Me.CompactButton.Size = New System.Drawing.Size(185, 23)
        Me.CompactButton.TabIndex = 0
        Me.CompactButton.Text = "Compact the Database."
        Me.CompactButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.InfoLabel.AutoSize = True
        Me.ButtonFlowPanel.SetFlowBreak(Me.InfoLabel, True)
        Me.InfoLabel.Location = New System.Drawing.Point(23, 66)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.InfoLabel.Name = "Label4"
        Me.InfoLabel.Size = New System.Drawing.Size(248, 13)
        Me.InfoLabel.TabIndex = 6
        Me.InfoLabel.Text = "All users must close the database first."
        '
        'FlowLayoutPanel1
        '
        Me.ButtonFlowPanel.Controls.Add(Me.PromptLabel)
        Me.ButtonFlowPanel.Controls.Add(Me.DatabaseLabel)
        Me.ButtonFlowPanel.Controls.Add(Me.InfoLabel)
        Me.ButtonFlowPanel.Controls.Add(Me.StatusLabel)
        Me.ButtonFlowPanel.Controls.Add(Me.DatabasePathBox)
        Me.ButtonFlowPanel.Controls.Add(Me.BrowseButton)
        Me.ButtonFlowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonFlowPanel.Location = New System.Drawing.Point(0, 0)
        Me.ButtonFlowPanel.Name = "FlowLayoutPanel1"
        Me.ButtonFlowPanel.Padding = New System.Windows.Forms.Padding(20)
        Me.ButtonFlowPanel.Size = New System.Drawing.Size(949, 418)
        Me.ButtonFlowPanel.TabIndex = 7
        '
        'Compact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(949, 449)
        Me.Controls.Add(Me.ButtonFlowPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Compact"
        Me.ShowInTaskbar = False
        Me.Text = "Compact and Repair the PRIRATEC (2003) Database"
        Me.FooterPanel.ResumeLayout(False)
        Me.ButtonFlowPanel.ResumeLayout(False)
        Me.ButtonFlowPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DatabasePathBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents CompactButton As System.Windows.Forms.Button
End Class
