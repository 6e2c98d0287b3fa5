<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColumnPickerForm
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
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ColumnsListBox = New System.Windows.Forms.CheckedListBox()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ListPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.ColumnsListBox)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Location = New System.Drawing.Point(0, 30)
        Me.ListPanel.Name = "Panel3"
        Me.ListPanel.Padding = New System.Windows.Forms.Padding(7, 6, 0, 6)
        Me.ListPanel.Size = New System.Drawing.Size(271, 267)
        Me.ListPanel.TabIndex = 8
        '
        'ColumnsListBox
        '
        Me.ColumnsListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnsListBox.FormattingEnabled = True
        Me.ColumnsListBox.Location = New System.Drawing.Point(7, 6)
        Me.ColumnsListBox.Name = "lstColumns"
        Me.ColumnsListBox.Size = New System.Drawing.Size(264, 255)
        Me.ColumnsListBox.TabIndex = 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.HelpButton)
        Me.ButtonPanel.Controls.Add(Me.CloseButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonPanel.Location = New System.Drawing.Point(271, 30)
        Me.ButtonPanel.Name = "Panel1"
        Me.ButtonPanel.Size = New System.Drawing.Size(100, 267)
        Me.ButtonPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(16, 6)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(68, 68)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(16, 80)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(68, 68)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackgroundImage = Resources2.ImageResource04
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HeaderPanel.Controls.Add(Me.HeaderLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(371, 30)
        Me.HeaderPanel.TabIndex = 7
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Location = New System.Drawing.Point(7, 6)
        Me.HeaderLabel.Name = "lblMsg"
        Me.HeaderLabel.Size = New System.Drawing.Size(240, 13)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Text = "Select fields below you want to display or hide."
        '
        'ColumnPickerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(371, 297)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Name = "FormExportColumns"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Columns"
        Me.ListPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents ColumnsListBox As CheckedListBox
    Friend WithEvents HelpButton As Button
    Friend WithEvents CloseButton As Button
    Friend WithEvents ButtonPanel As Panel
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents ListPanel As Panel
End Class
