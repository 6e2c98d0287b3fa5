<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupForm
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackupForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me._cmdBackup = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._cboTables = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._oDatagrid = New System.Windows.Forms.DataGridView()
        Me._cmdClose = New System.Windows.Forms.Button()
        Me._cmdCustomEdit = New System.Windows.Forms.Button()
        Me._cmdHelp = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me._oDatagrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Resources2.ImageResource04
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me._cmdBackup)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(976, 791)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(9)
        Me.Label1.Size = New System.Drawing.Size(969, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pay element lookup table:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBackup
        '
        Me._cmdBackup.Location = New System.Drawing.Point(13, 744)
        Me._cmdBackup.Name = "cmdBackup"
        Me._cmdBackup.Size = New System.Drawing.Size(185, 33)
        Me._cmdBackup.TabIndex = 1
        Me._cmdBackup.Text = "Create lookup table backup..."
        Me._cmdBackup.UseVisualStyleBackColor = True
        '
        'cboTables
        '
        Me._cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboTables.FormattingEnabled = True
        Me._cboTables.Location = New System.Drawing.Point(170, 50)
        Me._cboTables.Name = "cboTables"
        Me._cboTables.Size = New System.Drawing.Size(144, 24)
        Me._cboTables.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 28)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Filter by table name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 410)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = ""
        '
        'oDatagrid
        '
        Me._oDatagrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._oDatagrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me._oDatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me._oDatagrid.Location = New System.Drawing.Point(13, 77)
        Me._oDatagrid.Name = "oDatagrid"
        Me._oDatagrid.Size = New System.Drawing.Size(949, 628)
        Me._oDatagrid.TabIndex = 5
        '
        'cmdClose
        '
        Me._cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._cmdClose.Location = New System.Drawing.Point(635, 744)
        Me._cmdClose.Name = "cmdClose"
        Me._cmdClose.Size = New System.Drawing.Size(327, 33)
        Me._cmdClose.TabIndex = 3
        Me._cmdClose.Text = "Cancel"
        Me._cmdClose.UseVisualStyleBackColor = True
        '
        'cmdCustomEdit
        '
        Me._cmdCustomEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdCustomEdit.Location = New System.Drawing.Point(437, 744)
        Me._cmdCustomEdit.Name = "cmdCustomEdit"
        Me._cmdCustomEdit.Size = New System.Drawing.Size(191, 33)
        Me._cmdCustomEdit.TabIndex = 8
        Me._cmdCustomEdit.Text = "Show column editor..."
        Me._cmdCustomEdit.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me._cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdHelp.Location = New System.Drawing.Point(321, 44)
        Me._cmdHelp.Name = "cmdHelp"
        Me._cmdHelp.Size = New System.Drawing.Size(100, 31)
        Me._cmdHelp.TabIndex = 2
        Me._cmdHelp.Text = "Help"
        Me._cmdHelp.UseVisualStyleBackColor = True
        '
        'BackupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.CancelButton = Me._cmdClose
        Me.ClientSize = New System.Drawing.Size(976, 791)
        Me.Controls.Add(Me._cmdHelp)
        Me.Controls.Add(Me._cmdClose)
        Me.Controls.Add(Me._cmdCustomEdit)
        Me.Controls.Add(Me._oDatagrid)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me._cboTables)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BackupForm"
        Me.Text = "Table Filter"
        Me.Panel1.ResumeLayout(False)
        CType(Me._oDatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _cmdBackup As System.Windows.Forms.Button
    Friend WithEvents _cboTables As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents _oDatagrid As System.Windows.Forms.DataGridView
    Friend WithEvents _cmdClose As System.Windows.Forms.Button
    Friend WithEvents _cmdCustomEdit As System.Windows.Forms.Button
    Friend WithEvents _cmdHelp As System.Windows.Forms.Button
End Class
