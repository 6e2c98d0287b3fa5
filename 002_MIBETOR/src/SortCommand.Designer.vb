<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SortCommand
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SortCommand))
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.TableLabel = New System.Windows.Forms.Label()
        Me.ColumnsLabel = New System.Windows.Forms.Label()
        Me.TableCombo = New System.Windows.Forms.ComboBox()
        Me.RowsLabel = New System.Windows.Forms.Label()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.AdvancedButton = New System.Windows.Forms.Button()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackgroundImage = Resources2.ImageResource04
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HeaderPanel.Controls.Add(Me.TableLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(1027, 51)
        Me.HeaderPanel.TabIndex = 0
        '
        'TableLabel
        '
        Me.TableLabel.BackColor = System.Drawing.Color.Transparent
        Me.TableLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLabel.Location = New System.Drawing.Point(0, 0)
        Me.TableLabel.Name = "Label1"
        Me.TableLabel.Padding = New System.Windows.Forms.Padding(10)
        Me.TableLabel.Size = New System.Drawing.Size(1027, 51)
        Me.TableLabel.TabIndex = 0
        Me.TableLabel.Text = "Label1"
        Me.TableLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ColumnsLabel
        '
        Me.ColumnsLabel.AutoSize = True
        Me.ColumnsLabel.Location = New System.Drawing.Point(653, 66)
        Me.ColumnsLabel.Name = "Label2"
        Me.ColumnsLabel.Size = New System.Drawing.Size(34, 13)
        Me.ColumnsLabel.TabIndex = 0
        Me.ColumnsLabel.Text = "Table"
        '
        'TableCombo
        '
        Me.TableCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TableCombo.FormattingEnabled = True
        Me.TableCombo.Location = New System.Drawing.Point(693, 63)
        Me.TableCombo.Name = "cboTables"
        Me.TableCombo.Size = New System.Drawing.Size(322, 21)
        Me.TableCombo.TabIndex = 1
        '
        'RowsLabel
        '
        Me.RowsLabel.AutoSize = True
        Me.RowsLabel.Location = New System.Drawing.Point(11, 75)
        Me.RowsLabel.Name = "Label3"
        Me.RowsLabel.Size = New System.Drawing.Size(64, 13)
        Me.RowsLabel.TabIndex = 2
        Me.RowsLabel.Text = "Table Items"
        '
        'DataGrid
        '
        Me.DataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.Location = New System.Drawing.Point(16, 92)
        Me.DataGrid.Name = "oDatagrid"
        Me.DataGrid.Size = New System.Drawing.Size(1001, 330)
        Me.DataGrid.TabIndex = 3
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(178, 428)
        Me.DeleteButton.Name = "cmdCustomDelete"
        Me.DeleteButton.Size = New System.Drawing.Size(158, 27)
        Me.DeleteButton.TabIndex = 6
        Me.DeleteButton.Text = "Delete Selected Row"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(14, 428)
        Me.EditButton.Name = "cmdCustomEdit"
        Me.EditButton.Size = New System.Drawing.Size(158, 27)
        Me.EditButton.TabIndex = 5
        Me.EditButton.Text = "Edit Selected Row"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(342, 428)
        Me.AddButton.Name = "cmdCustomAdd"
        Me.AddButton.Size = New System.Drawing.Size(158, 27)
        Me.AddButton.TabIndex = 4
        Me.AddButton.Text = "Add New Row"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(859, 428)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(75, 27)
        Me.CloseButton.TabIndex = 7
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(95, 461)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(75, 27)
        Me.HelpButton.TabIndex = 8
        Me.HelpButton.Text = "&Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'AdvancedButton
        '
        Me.AdvancedButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AdvancedButton.Location = New System.Drawing.Point(14, 461)
        Me.AdvancedButton.Name = "cmdAdvanced"
        Me.AdvancedButton.Size = New System.Drawing.Size(75, 27)
        Me.AdvancedButton.TabIndex = 9
        Me.AdvancedButton.Text = ">>"
        Me.AdvancedButton.UseVisualStyleBackColor = True
        '
        'SortCommand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(1027, 499)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ColumnsLabel)
        Me.Controls.Add(Me.TableCombo)
        Me.Controls.Add(Me.RowsLabel)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.AdvancedButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTableEdit"
        Me.Text = "Manage Table Data"
        Me.HeaderPanel.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TableLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnsLabel As System.Windows.Forms.Label
    Friend WithEvents TableCombo As System.Windows.Forms.ComboBox
    Friend WithEvents RowsLabel As System.Windows.Forms.Label
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents AdvancedButton As System.Windows.Forms.Button
End Class
