<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProductEditForm
    Inherits DataEditForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ProductTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ProductNameBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LowLimitBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StockBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProductIdBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CostBox As System.Windows.Forms.TextBox
    Friend WithEvents IsServiceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PriceBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TaxableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ContentPanel2 As System.Windows.Forms.Panel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.ProductTab = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.StockBox = New System.Windows.Forms.TextBox()
        Me.ContentPanel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.IsServiceCheck = New System.Windows.Forms.CheckBox()
        Me.StatusCombo = New System.Windows.Forms.ComboBox()
        Me.PriceBox = New System.Windows.Forms.TextBox()
        Me.CustomFieldGrid = New System.Windows.Forms.DataGridView()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.LowLimitBox = New System.Windows.Forms.TextBox()
        Me.ProductIdBox = New System.Windows.Forms.TextBox()
        Me.CostBox = New System.Windows.Forms.TextBox()
        Me.ProductNameBox = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TaxableCheck = New System.Windows.Forms.CheckBox()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.ProductTab.SuspendLayout()
        Me.ContentPanel2.SuspendLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(812, 11)
        Me.CloseButton.TabIndex = 1
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 515)
        Me.BottomPanel.Size = New System.Drawing.Size(900, 45)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabControl)
        Me.ContentPanel.Size = New System.Drawing.Size(900, 515)
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.ProductTab)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(900, 515)
        Me.MainTabControl.TabIndex = 1
        '
        'ProductTab
        '
        Me.ProductTab.AutoScroll = True
        Me.ProductTab.Controls.Add(Me.Label9)
        Me.ProductTab.Controls.Add(Me.ContentPanel2)
        Me.ProductTab.Controls.Add(Me.CustomFieldGrid)
        Me.ProductTab.Location = New System.Drawing.Point(4, 24)
        Me.ProductTab.Name = "ProductTab"
        Me.ProductTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ProductTab.Size = New System.Drawing.Size(892, 487)
        Me.ProductTab.TabIndex = 0
        Me.ProductTab.Text = "Product"
        Me.ProductTab.UseVisualStyleBackColor = True
        '
        'ContentPanel2
        '
        Me.ContentPanel2.Controls.Add(Me.LowLimitBox)
        Me.ContentPanel2.Controls.Add(Me.PriceBox)
        Me.ContentPanel2.Controls.Add(Me.Label2)
        Me.ContentPanel2.Controls.Add(Me.TaxableCheck)
        Me.ContentPanel2.Controls.Add(Me.Label3)
        Me.ContentPanel2.Controls.Add(Me.StatusCombo)
        Me.ContentPanel2.Controls.Add(Me.Label5)
        Me.ContentPanel2.Controls.Add(Me.ProductIdBox)
        Me.ContentPanel2.Controls.Add(Me.Label1)
        Me.ContentPanel2.Controls.Add(Me.CostBox)
        Me.ContentPanel2.Controls.Add(Me.ProductNameBox)
        Me.ContentPanel2.Controls.Add(Me.Label7)
        Me.ContentPanel2.Controls.Add(Me.Label4)
        Me.ContentPanel2.Controls.Add(Me.Label6)
        Me.ContentPanel2.Controls.Add(Me.IsServiceCheck)
        Me.ContentPanel2.Controls.Add(Me.Label8)
        Me.ContentPanel2.Controls.Add(Me.CategoryCombo)
        Me.ContentPanel2.Controls.Add(Me.StockBox)
        Me.ContentPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel2.Location = New System.Drawing.Point(3, 3)
        Me.ContentPanel2.Name = "ContentPanel2"
        Me.ContentPanel2.Size = New System.Drawing.Size(886, 320)
        Me.ContentPanel2.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 330)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 15)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Name"
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFieldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Location = New System.Drawing.Point(6, 348)
        Me.CustomFieldGrid.Name = "CustomFieldGrid"
        Me.CustomFieldGrid.Size = New System.Drawing.Size(780, 130)
        Me.CustomFieldGrid.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 15)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Description"
        '
        'ProductNameBox
        '
        Me.ProductNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductNameBox.Location = New System.Drawing.Point(93, 6)
        Me.ProductNameBox.Multiline = True
        Me.ProductNameBox.Name = "ProductNameBox"
        Me.ProductNameBox.Size = New System.Drawing.Size(780, 52)
        Me.ProductNameBox.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Category"
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CategoryCombo.FormattingEnabled = True
        Me.CategoryCombo.Location = New System.Drawing.Point(93, 64)
        Me.CategoryCombo.Name = "CategoryCombo"
        Me.CategoryCombo.Size = New System.Drawing.Size(780, 23)
        Me.CategoryCombo.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 15)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "ID"
        '
        'ProductIdBox
        '
        Me.ProductIdBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProductIdBox.Location = New System.Drawing.Point(93, 93)
        Me.ProductIdBox.Name = "ProductIdBox"
        Me.ProductIdBox.Size = New System.Drawing.Size(150, 23)
        Me.ProductIdBox.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Cost"
        '
        'CostBox
        '
        Me.CostBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CostBox.Location = New System.Drawing.Point(93, 122)
        Me.CostBox.Name = "CostBox"
        Me.CostBox.Size = New System.Drawing.Size(150, 23)
        Me.CostBox.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 15)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Price"
        '
        'PriceBox
        '
        Me.PriceBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PriceBox.Location = New System.Drawing.Point(93, 151)
        Me.PriceBox.Name = "PriceBox"
        Me.PriceBox.Size = New System.Drawing.Size(150, 23)
        Me.PriceBox.TabIndex = 27
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 15)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Stock"
        '
        'StockBox
        '
        Me.StockBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StockBox.Location = New System.Drawing.Point(93, 180)
        Me.StockBox.Name = "StockBox"
        Me.StockBox.Size = New System.Drawing.Size(150, 23)
        Me.StockBox.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 212)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 15)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Low Limit"
        '
        'LowLimitBox
        '
        Me.LowLimitBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LowLimitBox.Location = New System.Drawing.Point(93, 209)
        Me.LowLimitBox.Name = "LowLimitBox"
        Me.LowLimitBox.Size = New System.Drawing.Size(150, 23)
        Me.LowLimitBox.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 241)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 15)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Status"
        '
        'StatusCombo
        '
        Me.StatusCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusCombo.FormattingEnabled = True
        Me.StatusCombo.Location = New System.Drawing.Point(93, 238)
        Me.StatusCombo.Name = "StatusCombo"
        Me.StatusCombo.Size = New System.Drawing.Size(150, 23)
        Me.StatusCombo.TabIndex = 33
        '
        'TaxableCheck
        '
        Me.TaxableCheck.AutoSize = True
        Me.TaxableCheck.Location = New System.Drawing.Point(6, 270)
        Me.TaxableCheck.Name = "TaxableCheck"
        Me.TaxableCheck.Size = New System.Drawing.Size(78, 19)
        Me.TaxableCheck.TabIndex = 34
        Me.TaxableCheck.Text = "Is Taxable"
        Me.TaxableCheck.UseVisualStyleBackColor = True
        '
        'IsServiceCheck
        '
        Me.IsServiceCheck.AutoSize = True
        Me.IsServiceCheck.Location = New System.Drawing.Point(6, 295)
        Me.IsServiceCheck.Name = "IsServiceCheck"
        Me.IsServiceCheck.Size = New System.Drawing.Size(88, 19)
        Me.IsServiceCheck.TabIndex = 35
        Me.IsServiceCheck.Text = "Is a Service"
        Me.IsServiceCheck.UseVisualStyleBackColor = True
        '
        'ProductEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "ProductEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.ProductTab.ResumeLayout(False)
        Me.ContentPanel2.ResumeLayout(False)
        Me.ContentPanel2.PerformLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
