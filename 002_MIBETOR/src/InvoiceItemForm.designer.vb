<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InvoiceItemForm
    Inherits DataEditForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceItemForm))
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.InvoiceIdLabel = New System.Windows.Forms.Label()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.InvoiceItemTab = New System.Windows.Forms.TabPage()
        Me.TotalCaption = New System.Windows.Forms.Label()
        Me.ProductIdCaption = New System.Windows.Forms.Label()
        Me.PriceCaption = New System.Windows.Forms.Label()
        Me.QuantityBox = New System.Windows.Forms.TextBox()
        Me.CostCaption = New System.Windows.Forms.Label()
        Me.PriceBox = New System.Windows.Forms.TextBox()
        Me.LineTotalCaption = New System.Windows.Forms.Label()
        Me.LineTotalBox = New System.Windows.Forms.TextBox()
        Me.TaxableCheck = New System.Windows.Forms.CheckBox()
        Me.CostBox = New System.Windows.Forms.TextBox()
        Me.ProductIdBox = New System.Windows.Forms.TextBox()
        Me.ProductNameBox = New System.Windows.Forms.TextBox()
        Me.QuantityCaption = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ProductNameCaption = New System.Windows.Forms.Label()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.InvoiceItemTab.SuspendLayout()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Controls.Add(Me.CustomerNameLabel)
        Me.ContentPanel.Controls.Add(Me.SummaryLabel)
        Me.ContentPanel.Controls.Add(Me.DescriptionLabel)
        Me.ContentPanel.Controls.Add(Me.InvoiceIdLabel)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(7, 7, 7, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(709, 310)
        Me.ContentPanel.TabIndex = 0
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.Location = New System.Drawing.Point(88, 31)
        Me.CustomerNameLabel.Name = "lblCustomerName"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(96, 17)
        Me.CustomerNameLabel.TabIndex = 3
        Me.CustomerNameLabel.Text = "First , Last Name"
        '
        'SummaryLabel
        '
        Me.SummaryLabel.AutoSize = True
        Me.SummaryLabel.Location = New System.Drawing.Point(4, 31)
        Me.SummaryLabel.Name = "Label3"
        Me.SummaryLabel.Size = New System.Drawing.Size(78, 17)
        Me.SummaryLabel.TabIndex = 2
        Me.SummaryLabel.Text = "Customer Id:"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(7, 0)
        Me.DescriptionLabel.Name = "Label1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(49, 17)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "000000"
        '
        'InvoiceIdLabel
        '
        Me.InvoiceIdLabel.AutoSize = True
        Me.InvoiceIdLabel.Location = New System.Drawing.Point(4, 0)
        Me.InvoiceIdLabel.Name = "lblInvoiceID"
        Me.InvoiceIdLabel.Size = New System.Drawing.Size(77, 17)
        Me.InvoiceIdLabel.TabIndex = 1
        Me.InvoiceIdLabel.Text = "Invoice Id: "
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.InvoiceItemTab)
        Me.MainTabs.Location = New System.Drawing.Point(13, 197)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(694, 117)
        Me.MainTabs.TabIndex = 4
        '
        'InvoiceItemTab
        '
        Me.InvoiceItemTab.AutoScroll = True
        Me.InvoiceItemTab.Controls.Add(Me.ProductNameCaption)
        Me.InvoiceItemTab.Controls.Add(Me.LayoutPanel)
        Me.InvoiceItemTab.Controls.Add(Me.ItemsGrid)
        Me.InvoiceItemTab.Location = New System.Drawing.Point(4, 25)
        Me.InvoiceItemTab.Name = "tpInvoiceItem"
        Me.InvoiceItemTab.Size = New System.Drawing.Size(686, 88)
        Me.InvoiceItemTab.TabIndex = 1
        Me.InvoiceItemTab.Text = "InvoiceItem"
        Me.InvoiceItemTab.UseVisualStyleBackColor = True
        '
        'TotalCaption
        '
        Me.TotalCaption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TotalCaption.AutoSize = True
        Me.TotalCaption.Location = New System.Drawing.Point(3, 0)
        Me.TotalCaption.Name = "Label10"
        Me.LayoutPanel.SetRowSpan(Me.TotalCaption, 3)
        Me.TotalCaption.Size = New System.Drawing.Size(76, 28)
        Me.TotalCaption.TabIndex = 0
        Me.TotalCaption.Text = "Product Id:"
        Me.TotalCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProductIdCaption
        '
        Me.ProductIdCaption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ProductIdCaption.AutoSize = True
        Me.ProductIdCaption.Location = New System.Drawing.Point(3, 28)
        Me.ProductIdCaption.Name = "Label4"
        Me.ProductIdCaption.Size = New System.Drawing.Size(52, 28)
        Me.ProductIdCaption.TabIndex = 2
        Me.ProductIdCaption.Text = "Quantity"
        Me.ProductIdCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PriceCaption
        '
        Me.PriceCaption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PriceCaption.AutoSize = True
        Me.PriceCaption.Location = New System.Drawing.Point(415, 0)
        Me.PriceCaption.Name = "Label6"
        Me.PriceCaption.Size = New System.Drawing.Size(76, 28)
        Me.PriceCaption.TabIndex = 4
        Me.PriceCaption.Text = "Product Name:"
        Me.PriceCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'QuantityBox
        '
        Me.QuantityBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.QuantityBox.Enabled = False
        Me.QuantityBox.Location = New System.Drawing.Point(503, 31)
        Me.QuantityBox.Name = "txtQuantity"
        Me.QuantityBox.Size = New System.Drawing.Size(118, 22)
        Me.QuantityBox.TabIndex = 5
        '
        'CostCaption
        '
        Me.CostCaption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CostCaption.AutoSize = True
        Me.CostCaption.Location = New System.Drawing.Point(3, 28)
        Me.CostCaption.Name = "Label5"
        Me.CostCaption.Size = New System.Drawing.Size(49, 28)
        Me.CostCaption.TabIndex = 4
        Me.CostCaption.Text = "Price: "
        Me.CostCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PriceBox
        '
        Me.PriceBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PriceBox.Enabled = False
        Me.PriceBox.Location = New System.Drawing.Point(85, 31)
        Me.PriceBox.Name = "txtPrice"
        Me.PriceBox.Size = New System.Drawing.Size(125, 22)
        Me.PriceBox.TabIndex = 3
        '
        'LineTotalCaption
        '
        Me.LineTotalCaption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LineTotalCaption.AutoSize = True
        Me.LineTotalCaption.Location = New System.Drawing.Point(415, 0)
        Me.LineTotalCaption.Name = "Label7"
        Me.LineTotalCaption.Size = New System.Drawing.Size(52, 28)
        Me.LineTotalCaption.TabIndex = 8
        Me.LineTotalCaption.Text = "Line Total:"
        Me.LineTotalCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LineTotalBox
        '
        Me.LineTotalBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineTotalBox.Enabled = False
        Me.LineTotalBox.Location = New System.Drawing.Point(503, 3)
        Me.LineTotalBox.Name = "txtLinetotal"
        Me.LineTotalBox.Size = New System.Drawing.Size(175, 22)
        Me.LineTotalBox.TabIndex = 18
        '
        'TaxableCheck
        '
        Me.TaxableCheck.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TaxableCheck.AutoSize = True
        Me.TaxableCheck.Enabled = False
        Me.TaxableCheck.Location = New System.Drawing.Point(174, 31)
        Me.TaxableCheck.Name = "chkTaxable"
        Me.TaxableCheck.Size = New System.Drawing.Size(75, 21)
        Me.TaxableCheck.TabIndex = 23
        Me.TaxableCheck.Text = "Taxable"
        Me.TaxableCheck.UseVisualStyleBackColor = True
        '
        'CostBox
        '
        Me.CostBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CostBox.Enabled = False
        Me.CostBox.Location = New System.Drawing.Point(44, 31)
        Me.CostBox.Name = "txtCost"
        Me.CostBox.Size = New System.Drawing.Size(125, 22)
        Me.CostBox.TabIndex = 7
        '
        'ProductIdBox
        '
        Me.ProductIdBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductIdBox.Enabled = False
        Me.ProductIdBox.Location = New System.Drawing.Point(85, 31)
        Me.ProductIdBox.Name = "txtProductID"
        Me.ProductIdBox.Size = New System.Drawing.Size(83, 22)
        Me.ProductIdBox.TabIndex = 18
        '
        'ProductNameBox
        '
        Me.ProductNameBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutPanel.SetColumnSpan(Me.ProductNameBox, 3)
        Me.ProductNameBox.Location = New System.Drawing.Point(85, 3)
        Me.ProductNameBox.Multiline = True
        Me.ProductNameBox.Name = "txtProductName"
        Me.LayoutPanel.SetRowSpan(Me.ProductNameBox, 3)
        Me.ProductNameBox.Size = New System.Drawing.Size(143, 22)
        Me.ProductNameBox.TabIndex = 1
        '
        'QuantityCaption
        '
        Me.QuantityCaption.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.QuantityCaption.AutoSize = True
        Me.QuantityCaption.Location = New System.Drawing.Point(3, 179)
        Me.QuantityCaption.Name = "Label8"
        Me.QuantityCaption.Size = New System.Drawing.Size(682, 15)
        Me.QuantityCaption.TabIndex = 6
        Me.QuantityCaption.Text = "Product Id:  -> Product Name:  -> Quantity:                  -> Price:          " &
    "           -> Line Total:"
        Me.QuantityCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 4
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.Controls.Add(Me.PriceCaption, 2, 3)
        Me.LayoutPanel.Controls.Add(Me.CostCaption, 0, 5)
        Me.LayoutPanel.Controls.Add(Me.ProductIdCaption, 0, 3)
        Me.LayoutPanel.Controls.Add(Me.TotalCaption, 0, 0)
        Me.LayoutPanel.Controls.Add(Me.CostBox, 1, 4)
        Me.LayoutPanel.Controls.Add(Me.LineTotalBox, 3, 4)
        Me.LayoutPanel.Controls.Add(Me.PriceBox, 1, 3)
        Me.LayoutPanel.Controls.Add(Me.QuantityBox, 3, 3)
        Me.LayoutPanel.Controls.Add(Me.TaxableCheck, 2, 5)
        Me.LayoutPanel.Controls.Add(Me.ProductNameBox, 1, 0)
        Me.LayoutPanel.Controls.Add(Me.ProductIdBox, 1, 5)
        Me.LayoutPanel.Controls.Add(Me.LineTotalCaption, 2, 4)
        Me.LayoutPanel.Controls.Add(Me.QuantityCaption, 0, 4)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Name = "TableLayoutPanel1"
        Me.LayoutPanel.RowCount = 6
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.LayoutPanel.Size = New System.Drawing.Size(773, 60)
        Me.LayoutPanel.TabIndex = 0
        '
        'ProductNameCaption
        '
        Me.ProductNameCaption.AutoSize = True
        Me.ProductNameCaption.Location = New System.Drawing.Point(3, 198)
        Me.ProductNameCaption.Name = "Label2"
        Me.ProductNameCaption.Size = New System.Drawing.Size(107, 17)
        Me.ProductNameCaption.TabIndex = 2
        Me.ProductNameCaption.Text = "Custom Fields: "
        '
        'ItemsGrid
        '
        Me.ItemsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemsGrid.Location = New System.Drawing.Point(117, 198)
        Me.ItemsGrid.Name = "oCustomFieldDataGrid"
        Me.ItemsGrid.Size = New System.Drawing.Size(525, 147)
        Me.ItemsGrid.TabIndex = 1
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 310)
        Me.BottomPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 7, 7, 7)
        Me.BottomPanel.Size = New System.Drawing.Size(709, 42)
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(620, 7)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CloseButton.TabIndex = 0
        '
        'InvoiceItemForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.ClientSize = New System.Drawing.Size(709, 352)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "frmInvoiceItem"
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.InvoiceItemTab.ResumeLayout(False)
        Me.InvoiceItemTab.PerformLayout()
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CustomerNameLabel As Label
    Friend WithEvents SummaryLabel As Label
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents InvoiceIdLabel As Label
    Friend WithEvents MainTabs As TabControl
    Friend WithEvents InvoiceItemTab As TabPage
    Friend WithEvents TotalCaption As Label
    Friend WithEvents ProductIdCaption As Label
    Friend WithEvents PriceCaption As Label
    Friend WithEvents QuantityBox As TextBox
    Friend WithEvents CostCaption As Label
    Friend WithEvents PriceBox As TextBox
    Friend WithEvents LineTotalCaption As Label
    Friend WithEvents LineTotalBox As TextBox
    Friend WithEvents TaxableCheck As CheckBox
    Friend WithEvents CostBox As TextBox
    Friend WithEvents ProductIdBox As TextBox
    Friend WithEvents ProductNameBox As TextBox
    Friend WithEvents QuantityCaption As Label
    Friend WithEvents LayoutPanel As TableLayoutPanel
    Friend WithEvents ProductNameCaption As Label
    Friend WithEvents ItemsGrid As DataGridView
End Class
