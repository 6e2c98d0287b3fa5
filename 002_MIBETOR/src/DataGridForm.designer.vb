Partial Class DataGridForm
    Inherits MainForm2

    Friend WithEvents CommandStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CommandButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilterStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents FieldCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OperatorCombo As System.Windows.Forms.ToolStripComboBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataGridForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ItemGrid = New System.Windows.Forms.DataGridView()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.GridSummaryView = New System.Windows.Forms.DataGridView()
        Me.ItemColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SelectionHelpLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ClearItemButton = New System.Windows.Forms.Button()
        Me.AddItemButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.FilterStrip = New System.Windows.Forms.ToolStrip()
        Me.FilterHelpLabel = New System.Windows.Forms.ToolStripLabel()
        Me.FieldCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.OperatorCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.FilterTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.FilterButton = New System.Windows.Forms.ToolStripButton()
        Me.ResetButton = New System.Windows.Forms.ToolStripButton()
        Me.SetDefaultButton = New System.Windows.Forms.ToolStripButton()
        Me.Separator = New System.Windows.Forms.ToolStripSeparator()
        Me.SearchWithinButton = New System.Windows.Forms.ToolStripButton()
        Me.CommandStrip = New System.Windows.Forms.ToolStrip()
        Me.CommandButton = New System.Windows.Forms.ToolStripButton()
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftPanel.SuspendLayout()
        CType(Me.GridSummaryView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.FilterStrip.SuspendLayout()
        Me.CommandStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(800, 8)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ItemGrid
        '
        Me.ItemGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.ItemGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.ItemGrid.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.ItemGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemGrid.Location = New System.Drawing.Point(148, 89)
        Me.ItemGrid.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemGrid.Name = "ItemGrid"
        Me.ItemGrid.RowTemplate.Height = 24
        Me.ItemGrid.Size = New System.Drawing.Size(1152, 471)
        Me.ItemGrid.TabIndex = 3
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LeftPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LeftPanel.Controls.Add(Me.GridSummaryView)
        Me.LeftPanel.Controls.Add(Me.SelectionHelpLabel)
        Me.LeftPanel.Controls.Add(Me.SummaryLabel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 89)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(148, 471)
        Me.LeftPanel.TabIndex = 2
        '
        'GridSummaryView
        '
        Me.GridSummaryView.AllowUserToAddRows = False
        Me.GridSummaryView.AllowUserToDeleteRows = False
        Me.GridSummaryView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.GridSummaryView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.GridSummaryView.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.GridSummaryView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridSummaryView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GridSummaryView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridSummaryView.ColumnHeadersVisible = False
        Me.GridSummaryView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemColumn, Me.ValueColumn})
        Me.GridSummaryView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridSummaryView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridSummaryView.Location = New System.Drawing.Point(0, 23)
        Me.GridSummaryView.MultiSelect = False
        Me.GridSummaryView.Name = "GridSummaryView"
        Me.GridSummaryView.ReadOnly = True
        Me.GridSummaryView.RowHeadersVisible = False
        Me.GridSummaryView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridSummaryView.Size = New System.Drawing.Size(148, 344)
        Me.GridSummaryView.TabIndex = 2
        '
        'ItemColumn
        '
        Me.ItemColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ItemColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.ItemColumn.HeaderText = "Select"
        Me.ItemColumn.Name = "ITEM_ID"
        Me.ItemColumn.ReadOnly = True
        Me.ItemColumn.Width = 5
        '
        'ValueColumn
        '
        Me.ValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ValueColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.ValueColumn.HeaderText = "Controller"
        Me.ValueColumn.Name = "ITEM_NAME"
        Me.ValueColumn.ReadOnly = True
        Me.ValueColumn.Width = 5
        '
        'SelectionHelpLabel
        '
        Me.SelectionHelpLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionHelpLabel.Location = New System.Drawing.Point(0, 23)
        Me.SelectionHelpLabel.Name = "SelectionHelpLabel"
        Me.SelectionHelpLabel.Size = New System.Drawing.Size(148, 448)
        Me.SelectionHelpLabel.TabIndex = 1
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SummaryLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryLabel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.Size = New System.Drawing.Size(148, 23)
        Me.SummaryLabel.TabIndex = 1
        Me.SummaryLabel.Text = "Language Information"
        Me.SummaryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.ClearItemButton)
        Me.BottomPanel.Controls.Add(Me.AddItemButton)
        Me.BottomPanel.Controls.Add(Me.CloseButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 560)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(1300, 40)
        Me.BottomPanel.TabIndex = 4
        '
        'ClearItemButton
        '
        Me.ClearItemButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearItemButton.Location = New System.Drawing.Point(93, 8)
        Me.ClearItemButton.Name = "ClearItemButton"
        Me.ClearItemButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearItemButton.TabIndex = 1
        Me.ClearItemButton.Text = "Clear"
        Me.ClearItemButton.UseVisualStyleBackColor = True
        '
        'AddItemButton
        '
        Me.AddItemButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddItemButton.Location = New System.Drawing.Point(12, 8)
        Me.AddItemButton.Name = "AddItemButton"
        Me.AddItemButton.Size = New System.Drawing.Size(75, 23)
        Me.AddItemButton.TabIndex = 0
        Me.AddItemButton.Text = "Add"
        Me.AddItemButton.UseVisualStyleBackColor = True
        '
        'FilterStrip
        '
        Me.FilterStrip.BackColor = System.Drawing.SystemColors.Control
        Me.FilterStrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FilterStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FilterStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterHelpLabel, Me.FieldCombo, Me.OperatorCombo, Me.FilterTextBox, Me.FilterButton, Me.ResetButton, Me.SetDefaultButton, Me.Separator, Me.SearchWithinButton})
        Me.FilterStrip.Location = New System.Drawing.Point(0, 64)
        Me.FilterStrip.Name = "FilterStrip"
        Me.FilterStrip.Padding = New System.Windows.Forms.Padding(5, 3, 1, 3)
        Me.FilterStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FilterStrip.Size = New System.Drawing.Size(1300, 25)
        Me.FilterStrip.TabIndex = 1
        Me.FilterStrip.Text = "ToolStrip1"
        '
        'FilterHelpLabel
        '
        Me.FilterHelpLabel.Image = CType(resources.GetObject("FilterHelpLabel.Image"), System.Drawing.Image)
        Me.FilterHelpLabel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FilterHelpLabel.Name = "FilterHelpLabel"
        Me.FilterHelpLabel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.FilterHelpLabel.Size = New System.Drawing.Size(19, 22)
        '
        'FieldCombo
        '
        Me.FieldCombo.Name = "FieldCombo"
        Me.FieldCombo.Size = New System.Drawing.Size(148, 25)
        '
        'OperatorCombo
        '
        Me.OperatorCombo.Name = "OperatorCombo"
        Me.OperatorCombo.Size = New System.Drawing.Size(148, 25)
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Name = "FilterTextBox"
        Me.FilterTextBox.Size = New System.Drawing.Size(148, 25)
        '
        'FilterButton
        '
        Me.FilterButton.Image = CType(resources.GetObject("btnFilter.Image"), System.Drawing.Image)
        Me.FilterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FilterButton.Name = "FilterButton"
        Me.FilterButton.Size = New System.Drawing.Size(23, 22)
        Me.FilterButton.Text = "Filter"
        '
        'ResetButton
        '
        Me.ResetButton.Image = CType(resources.GetObject("ResetButton.Image"), System.Drawing.Image)
        Me.ResetButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(23, 22)
        Me.ResetButton.Text = "Reset"
        '
        'SetDefaultButton
        '
        Me.SetDefaultButton.Image = CType(resources.GetObject("SetDefaultButton.Image"), System.Drawing.Image)
        Me.SetDefaultButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetDefaultButton.Name = "SetDefaultButton"
        Me.SetDefaultButton.Size = New System.Drawing.Size(23, 22)
        Me.SetDefaultButton.Text = "Set Default"
        '
        'CommandStrip
        '
        Me.CommandStrip.BackColor = System.Drawing.SystemColors.Control
        Me.CommandStrip.BackgroundImage = Resources2.ImageResource04
        Me.CommandStrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CommandStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CommandStrip.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.CommandStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommandButton})
        Me.CommandStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.CommandStrip.Location = New System.Drawing.Point(0, 0)
        Me.CommandStrip.Name = "CommandStrip"
        Me.CommandStrip.Padding = New System.Windows.Forms.Padding(3, 5, 1, 5)
        Me.CommandStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.CommandStrip.Size = New System.Drawing.Size(1300, 64)
        Me.CommandStrip.Stretch = True
        Me.CommandStrip.TabIndex = 0
        Me.CommandStrip.Text = "ToolStrip2"
        '
        'CommandButton
        '
        Me.CommandButton.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.CommandButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CommandButton.Name = "ToolStripButton1"
        Me.CommandButton.Size = New System.Drawing.Size(48, 46)
        Me.CommandButton.Text = "Edit"
        Me.CommandButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SearchWithinButton
        '
        Me.SearchWithinButton.CheckOnClick = True
        Me.SearchWithinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SearchWithinButton.Image = CType(resources.GetObject("btnAll.Image"), System.Drawing.Image)
        Me.SearchWithinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SearchWithinButton.Name = "SearchWithinButton"
        Me.SearchWithinButton.Size = New System.Drawing.Size(23, 22)
        Me.SearchWithinButton.Text = "All"
        '
        'Separator
        '
        Me.Separator.Name = "Separator"
        Me.Separator.Size = New System.Drawing.Size(6, 25)
        '
        'DataGridForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(1300, 600)
        Me.Controls.Add(Me.ItemGrid)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.FilterStrip)
        Me.Controls.Add(Me.CommandStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Location = New System.Drawing.Point(5, 45)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "DataGridForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftPanel.ResumeLayout(False)
        CType(Me.GridSummaryView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.FilterStrip.ResumeLayout(False)
        Me.FilterStrip.PerformLayout()
        Me.CommandStrip.ResumeLayout(False)
        Me.CommandStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
