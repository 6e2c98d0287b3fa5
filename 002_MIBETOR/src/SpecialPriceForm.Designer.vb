<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class SpecialPriceForm
    Inherits MainForm2

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CustomerGroup = New System.Windows.Forms.GroupBox()
        Me.CustomerNameLabelProperty = New System.Windows.Forms.Label()
        Me.CustomerIdLabelProperty = New System.Windows.Forms.Label()
        Me.CustomerNameTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.CustomerIdTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.FilterGroupProperty = New System.Windows.Forms.GroupBox()
        Me.SearchValueTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.OperatorComboBoxProperty = New System.Windows.Forms.ComboBox()
        Me.FieldComboBoxProperty = New System.Windows.Forms.ComboBox()
        Me.SetAsDefaultButtonProperty = New System.Windows.Forms.Button()
        Me.ResetButtonProperty = New System.Windows.Forms.Button()
        Me.FilterButtonProperty = New System.Windows.Forms.Button()
        Me.FilterLabelProperty = New System.Windows.Forms.Label()
        Me.LastUpdatedLabelProperty = New System.Windows.Forms.Label()
        Me.WhoSetPriceLabelProperty = New System.Windows.Forms.Label()
        Me.SpecialPriceLabelProperty = New System.Windows.Forms.Label()
        Me.MinQuantityLabelProperty = New System.Windows.Forms.Label()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.LastUpdatedDateTextBox = New System.Windows.Forms.TextBox()
        Me.WhoSetThePriceTextBox = New System.Windows.Forms.TextBox()
        Me.MinQuantityTextBox = New System.Windows.Forms.TextBox()
        Me.SpecialPriceTextBox = New System.Windows.Forms.TextBox()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.ItemsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.SearchHintLabel = New System.Windows.Forms.Label()
        Me.CustomerGroup.SuspendLayout()
        Me.FilterGroupProperty.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CustomerGroup
        '
        Me.CustomerGroup.Controls.Add(Me.CustomerNameLabelProperty)
        Me.CustomerGroup.Controls.Add(Me.CustomerIdLabelProperty)
        Me.CustomerGroup.Controls.Add(Me.CustomerNameTextBoxProperty)
        Me.CustomerGroup.Controls.Add(Me.CustomerIdTextBoxProperty)
        Me.CustomerGroup.Location = New System.Drawing.Point(0, 12)
        Me.CustomerGroup.Name = "frCustomer"
        Me.CustomerGroup.Size = New System.Drawing.Size(832, 52)
        Me.CustomerGroup.TabIndex = 0
        Me.CustomerGroup.TabStop = False
        Me.CustomerGroup.Text = "  "
        '
        'CustomerNameLabelProperty
        '
        Me.CustomerNameLabelProperty.AutoSize = True
        Me.CustomerNameLabelProperty.Location = New System.Drawing.Point(433, 12)
        Me.CustomerNameLabelProperty.Name = "Label2"
        Me.CustomerNameLabelProperty.Size = New System.Drawing.Size(70, 13)
        Me.CustomerNameLabelProperty.TabIndex = 1
        Me.CustomerNameLabelProperty.Text = "VendorName"
        '
        'CustomerIdLabelProperty
        '
        Me.CustomerIdLabelProperty.AutoSize = True
        Me.CustomerIdLabelProperty.Location = New System.Drawing.Point(6, 12)
        Me.CustomerIdLabelProperty.Name = "Label1"
        Me.CustomerIdLabelProperty.Size = New System.Drawing.Size(53, 13)
        Me.CustomerIdLabelProperty.TabIndex = 0
        Me.CustomerIdLabelProperty.Text = "VendorID"
        '
        'CustomerNameTextBoxProperty
        '
        Me.CustomerNameTextBoxProperty.Location = New System.Drawing.Point(433, 28)
        Me.CustomerNameTextBoxProperty.Name = "txtCustomerName"
        Me.CustomerNameTextBoxProperty.Size = New System.Drawing.Size(273, 21)
        Me.CustomerNameTextBoxProperty.TabIndex = 3
        '
        'CustomerIdTextBoxProperty
        '
        Me.CustomerIdTextBoxProperty.Location = New System.Drawing.Point(5, 28)
        Me.CustomerIdTextBoxProperty.Name = "txtCustomerID"
        Me.CustomerIdTextBoxProperty.Size = New System.Drawing.Size(273, 21)
        Me.CustomerIdTextBoxProperty.TabIndex = 2
        '
        'FilterGroupProperty
        '
        Me.FilterGroupProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGroupProperty.Controls.Add(Me.SearchValueTextBoxProperty)
        Me.FilterGroupProperty.Controls.Add(Me.OperatorComboBoxProperty)
        Me.FilterGroupProperty.Controls.Add(Me.FieldComboBoxProperty)
        Me.FilterGroupProperty.Controls.Add(Me.SetAsDefaultButtonProperty)
        Me.FilterGroupProperty.Controls.Add(Me.ResetButtonProperty)
        Me.FilterGroupProperty.Controls.Add(Me.FilterButtonProperty)
        Me.FilterGroupProperty.Location = New System.Drawing.Point(0, -4)
        Me.FilterGroupProperty.Name = "frFilter"
        Me.FilterGroupProperty.Size = New System.Drawing.Size(832, 54)
        Me.FilterGroupProperty.TabIndex = 1
        Me.FilterGroupProperty.TabStop = False
        Me.FilterGroupProperty.Text = "Filter by"
        '
        'SearchValueTextBoxProperty
        '
        Me.SearchValueTextBoxProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchValueTextBoxProperty.Location = New System.Drawing.Point(348, 19)
        Me.SearchValueTextBoxProperty.Name = "txtSearchValue"
        Me.SearchValueTextBoxProperty.Size = New System.Drawing.Size(269, 21)
        Me.SearchValueTextBoxProperty.TabIndex = 2
        '
        'OperatorComboBoxProperty
        '
        Me.OperatorComboBoxProperty.FormattingEnabled = True
        Me.OperatorComboBoxProperty.Location = New System.Drawing.Point(249, 19)
        Me.OperatorComboBoxProperty.Name = "cboOperator"
        Me.OperatorComboBoxProperty.Size = New System.Drawing.Size(93, 21)
        Me.OperatorComboBoxProperty.TabIndex = 1
        '
        'FieldComboBoxProperty
        '
        Me.FieldComboBoxProperty.FormattingEnabled = True
        Me.FieldComboBoxProperty.Location = New System.Drawing.Point(6, 19)
        Me.FieldComboBoxProperty.Name = "cboField"
        Me.FieldComboBoxProperty.Size = New System.Drawing.Size(237, 21)
        Me.FieldComboBoxProperty.TabIndex = 0
        '
        'SetAsDefaultButtonProperty
        '
        Me.SetAsDefaultButtonProperty.Location = New System.Drawing.Point(625, 16)
        Me.SetAsDefaultButtonProperty.Name = "cmdSetAsDefault"
        Me.SetAsDefaultButtonProperty.Size = New System.Drawing.Size(64, 26)
        Me.SetAsDefaultButtonProperty.TabIndex = 5
        Me.SetAsDefaultButtonProperty.Text = "&Set As Default"
        Me.SetAsDefaultButtonProperty.UseVisualStyleBackColor = True
        '
        'ResetButtonProperty
        '
        Me.ResetButtonProperty.Location = New System.Drawing.Point(513, 16)
        Me.ResetButtonProperty.Name = "cmdReset"
        Me.ResetButtonProperty.Size = New System.Drawing.Size(28, 26)
        Me.ResetButtonProperty.TabIndex = 4
        Me.ResetButtonProperty.Text = "Reset"
        Me.ResetButtonProperty.UseVisualStyleBackColor = True
        '
        'FilterButtonProperty
        '
        Me.FilterButtonProperty.Location = New System.Drawing.Point(6, 16)
        Me.FilterButtonProperty.Name = "cmdFilter"
        Me.FilterButtonProperty.Size = New System.Drawing.Size(64, 26)
        Me.FilterButtonProperty.TabIndex = 3
        Me.FilterButtonProperty.Text = "&Filter"
        Me.FilterButtonProperty.UseVisualStyleBackColor = True
        '
        'FilterLabelProperty
        '
        Me.FilterLabelProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterLabelProperty.AutoSize = True
        Me.FilterLabelProperty.Location = New System.Drawing.Point(6, 16)
        Me.FilterLabelProperty.Name = "Label7"
        Me.FilterLabelProperty.Size = New System.Drawing.Size(70, 13)
        Me.FilterLabelProperty.TabIndex = 4
        Me.FilterLabelProperty.Text = "Special Price"
        '
        'LastUpdatedLabelProperty
        '
        Me.LastUpdatedLabelProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastUpdatedLabelProperty.AutoSize = True
        Me.LastUpdatedLabelProperty.Location = New System.Drawing.Point(6, 39)
        Me.LastUpdatedLabelProperty.Name = "Label6"
        Me.LastUpdatedLabelProperty.Size = New System.Drawing.Size(170, 13)
        Me.LastUpdatedLabelProperty.TabIndex = 3
        Me.LastUpdatedLabelProperty.Text = "Min Quantity of selected unit level"
        '
        'WhoSetPriceLabelProperty
        '
        Me.WhoSetPriceLabelProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WhoSetPriceLabelProperty.AutoSize = True
        Me.WhoSetPriceLabelProperty.Location = New System.Drawing.Point(53, 87)
        Me.WhoSetPriceLabelProperty.Name = "Label5"
        Me.WhoSetPriceLabelProperty.Size = New System.Drawing.Size(224, 13)
        Me.WhoSetPriceLabelProperty.TabIndex = 2
        Me.WhoSetPriceLabelProperty.Text = "Who is setting the price (enter your employee ID)"
        '
        'SpecialPriceLabelProperty
        '
        Me.SpecialPriceLabelProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpecialPriceLabelProperty.AutoSize = True
        Me.SpecialPriceLabelProperty.Location = New System.Drawing.Point(6, 63)
        Me.SpecialPriceLabelProperty.Name = "Label4"
        Me.SpecialPriceLabelProperty.Size = New System.Drawing.Size(96, 13)
        Me.SpecialPriceLabelProperty.TabIndex = 1
        Me.SpecialPriceLabelProperty.Text = "Last Updated Date"
        '
        'MinQuantityLabelProperty
        '
        Me.MinQuantityLabelProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinQuantityLabelProperty.AutoSize = True
        Me.MinQuantityLabelProperty.Location = New System.Drawing.Point(6, 111)
        Me.MinQuantityLabelProperty.Name = "Label3"
        Me.MinQuantityLabelProperty.Size = New System.Drawing.Size(35, 13)
        Me.MinQuantityLabelProperty.TabIndex = 0
        Me.MinQuantityLabelProperty.Text = "Notes"
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.Location = New System.Drawing.Point(230, 108)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "txtNotes"
        Me.NotesTextBox.Size = New System.Drawing.Size(593, 56)
        Me.NotesTextBox.TabIndex = 9
        '
        'LastUpdatedDateTextBox
        '
        Me.LastUpdatedDateTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastUpdatedDateTextBox.Location = New System.Drawing.Point(230, 60)
        Me.LastUpdatedDateTextBox.Name = "txtLastUpdatedDate"
        Me.LastUpdatedDateTextBox.ReadOnly = True
        Me.LastUpdatedDateTextBox.Size = New System.Drawing.Size(593, 21)
        Me.LastUpdatedDateTextBox.TabIndex = 8
        '
        'WhoSetThePriceTextBox
        '
        Me.WhoSetThePriceTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WhoSetThePriceTextBox.Location = New System.Drawing.Point(230, 84)
        Me.WhoSetThePriceTextBox.Name = "txtWhoSetThePrice"
        Me.WhoSetThePriceTextBox.Size = New System.Drawing.Size(601, 21)
        Me.WhoSetThePriceTextBox.TabIndex = 7
        '
        'MinQuantityTextBox
        '
        Me.MinQuantityTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinQuantityTextBox.Location = New System.Drawing.Point(230, 36)
        Me.MinQuantityTextBox.Name = "txtMinQuantity"
        Me.MinQuantityTextBox.Size = New System.Drawing.Size(593, 21)
        Me.MinQuantityTextBox.TabIndex = 6
        '
        'SpecialPriceTextBox
        '
        Me.SpecialPriceTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpecialPriceTextBox.Location = New System.Drawing.Point(230, 13)
        Me.SpecialPriceTextBox.Name = "txtSpecialPrice"
        Me.SpecialPriceTextBox.Size = New System.Drawing.Size(593, 21)
        Me.SpecialPriceTextBox.TabIndex = 5
        '
        'RemoveButton
        '
        Me.RemoveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemoveButton.Location = New System.Drawing.Point(700, 193)
        Me.RemoveButton.Name = "cmdRemove"
        Me.RemoveButton.Size = New System.Drawing.Size(64, 21)
        Me.RemoveButton.TabIndex = 11
        Me.RemoveButton.Text = "&Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(628, 193)
        Me.SaveButton.Name = "cmdSave"
        Me.SaveButton.Size = New System.Drawing.Size(64, 21)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = "&Update"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ItemsGrid
        '
        Me.ItemsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemsGrid.ContextMenuStrip = Me.ItemsMenu
        Me.ItemsGrid.Location = New System.Drawing.Point(0, 4)
        Me.ItemsGrid.Name = "oDatagrid"
        Me.ItemsGrid.Size = New System.Drawing.Size(823, 150)
        Me.ItemsGrid.TabIndex = 4
        '
        'ItemsMenu
        '
        Me.ItemsMenu.Name = "ContextMenuStrip1"
        Me.ItemsMenu.Size = New System.Drawing.Size(61, 4)
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.CustomerGroup)
        Me.FilterPanel.Controls.Add(Me.FilterGroupProperty)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FilterPanel.Name = "Panel1"
        Me.FilterPanel.Size = New System.Drawing.Size(835, 64)
        Me.FilterPanel.TabIndex = 35
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.Controls.Add(Me.NotesTextBox)
        Me.ButtonPanel.Controls.Add(Me.FilterLabelProperty)
        Me.ButtonPanel.Controls.Add(Me.WhoSetPriceLabelProperty)
        Me.ButtonPanel.Controls.Add(Me.RemoveButton)
        Me.ButtonPanel.Controls.Add(Me.MinQuantityTextBox)
        Me.ButtonPanel.Controls.Add(Me.LastUpdatedLabelProperty)
        Me.ButtonPanel.Controls.Add(Me.SpecialPriceLabelProperty)
        Me.ButtonPanel.Controls.Add(Me.WhoSetThePriceTextBox)
        Me.ButtonPanel.Controls.Add(Me.SaveButton)
        Me.ButtonPanel.Controls.Add(Me.SpecialPriceTextBox)
        Me.ButtonPanel.Controls.Add(Me.LastUpdatedDateTextBox)
        Me.ButtonPanel.Controls.Add(Me.SearchHintLabel)
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 53)
        Me.ButtonPanel.Name = "Panel2"
        Me.ButtonPanel.Size = New System.Drawing.Size(827, 219)
        Me.ButtonPanel.TabIndex = 36
        '
        'SearchHintLabel
        '
        Me.SearchHintLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchHintLabel.AutoSize = True
        Me.SearchHintLabel.Location = New System.Drawing.Point(6, 197)
        Me.SearchHintLabel.Name = "Label8"
        Me.SearchHintLabel.Size = New System.Drawing.Size(45, 13)
        Me.SearchHintLabel.TabIndex = 12
        Me.SearchHintLabel.Text = "Controls"
        '
        'SpecialPriceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(835, 271)
        Me.ButtonPanel.Controls.Add(Me.MinQuantityLabelProperty)
        Me.Controls.Add(Me.ItemsGrid)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.FilterPanel)
        Me.Name = "frmMatrixUnit_Translate_SpecialPrice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update MatrixUnit Translation"
        Me.CustomerGroup.ResumeLayout(False)
        Me.CustomerGroup.PerformLayout()
        Me.FilterGroupProperty.ResumeLayout(False)
        Me.FilterGroupProperty.PerformLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents CustomerGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerNameLabelProperty As System.Windows.Forms.Label
    Friend WithEvents CustomerIdLabelProperty As System.Windows.Forms.Label
    Friend WithEvents CustomerNameTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents CustomerIdTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents FilterGroupProperty As System.Windows.Forms.GroupBox
    Friend WithEvents SearchValueTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents OperatorComboBoxProperty As System.Windows.Forms.ComboBox
    Friend WithEvents FieldComboBoxProperty As System.Windows.Forms.ComboBox
    Friend WithEvents SetAsDefaultButtonProperty As System.Windows.Forms.Button
    Friend WithEvents ResetButtonProperty As System.Windows.Forms.Button
    Friend WithEvents FilterButtonProperty As System.Windows.Forms.Button
    Friend WithEvents FilterLabelProperty As System.Windows.Forms.Label
    Friend WithEvents LastUpdatedLabelProperty As System.Windows.Forms.Label
    Friend WithEvents WhoSetPriceLabelProperty As System.Windows.Forms.Label
    Friend WithEvents SpecialPriceLabelProperty As System.Windows.Forms.Label
    Friend WithEvents MinQuantityLabelProperty As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LastUpdatedDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WhoSetThePriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MinQuantityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpecialPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ItemsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchHintLabel As System.Windows.Forms.Label
#End Region
End Class
