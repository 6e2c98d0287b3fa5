<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusColorSettingsForm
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
        Me.SettingsTabs = New System.Windows.Forms.TabControl()
        Me.CustomerTab = New System.Windows.Forms.TabPage()
        Me.CustomerTerminatedColorButton = New System.Windows.Forms.Button()
        Me.CustomerInactiveColorButton = New System.Windows.Forms.Button()
        Me.CustomerTerminatedLabel = New System.Windows.Forms.Label()
        Me.CustomerInactiveLabel = New System.Windows.Forms.Label()
        Me.CustomerActiveColorButton = New System.Windows.Forms.Button()
        Me.CustomerActiveLabel = New System.Windows.Forms.Label()
        Me.CustomerLegendLabel = New System.Windows.Forms.Label()
        Me.CustomerNoteLabel = New System.Windows.Forms.Label()
        Me.CustomerTitleLabel = New System.Windows.Forms.Label()
        Me.ProductTab = New System.Windows.Forms.TabPage()
        Me.ProductInactiveColorButton = New System.Windows.Forms.Button()
        Me.ProductInactiveLabel = New System.Windows.Forms.Label()
        Me.ProductActiveColorButton = New System.Windows.Forms.Button()
        Me.ProductActiveLabel = New System.Windows.Forms.Label()
        Me.InvoiceTab = New System.Windows.Forms.TabPage()
        Me.InvoiceVoidColorButton = New System.Windows.Forms.Button()
        Me.InvoicePaidColorButton = New System.Windows.Forms.Button()
        Me.InvoiceVoidLabel = New System.Windows.Forms.Label()
        Me.InvoicePaidLabel = New System.Windows.Forms.Label()
        Me.InvoicePendingColorButton = New System.Windows.Forms.Button()
        Me.InvoicePendingLabel = New System.Windows.Forms.Label()
        Me.InvoiceTitleLabel = New System.Windows.Forms.Label()
        Me.InvoiceNoteLabel = New System.Windows.Forms.Label()
        Me.InvoiceLegendLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.CustomerLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ProductLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ProductTitleLabel = New System.Windows.Forms.Label()
        Me.ProductNoteLabel = New System.Windows.Forms.Label()
        Me.InvoiceLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.QuoteTab = New System.Windows.Forms.TabPage()
        Me.QuoteLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.QuoteTitleLabel = New System.Windows.Forms.Label()
        Me.QuoteConvertedColorButton = New System.Windows.Forms.Button()
        Me.QuoteNoteLabel = New System.Windows.Forms.Label()
        Me.QuoteNewColorButton = New System.Windows.Forms.Button()
        Me.QuoteConvertedLabel = New System.Windows.Forms.Label()
        Me.QuoteNewLabel = New System.Windows.Forms.Label()
        Me.SettingsTabs.SuspendLayout()
        Me.CustomerTab.SuspendLayout()
        Me.CustomerLayoutPanel.SuspendLayout()
        Me.ProductTab.SuspendLayout()
        Me.ProductLayoutPanel.SuspendLayout()
        Me.InvoiceTab.SuspendLayout()
        Me.InvoiceLayoutPanel.SuspendLayout()
        Me.QuoteTab.SuspendLayout()
        Me.QuoteLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Controls.Add(Me.CustomerTab)
        Me.SettingsTabs.Controls.Add(Me.ProductTab)
        Me.SettingsTabs.Controls.Add(Me.InvoiceTab)
        Me.SettingsTabs.Controls.Add(Me.QuoteTab)
        Me.SettingsTabs.Location = New System.Drawing.Point(10, 10)
        Me.SettingsTabs.Name = "Tab1"
        Me.SettingsTabs.SelectedIndex = 0
        Me.SettingsTabs.Size = New System.Drawing.Size(890, 300)
        Me.SettingsTabs.TabIndex = 0
        '
        'CustomerTab
        '
        Me.CustomerTab.Controls.Add(Me.CustomerLayoutPanel)
        Me.CustomerTab.Location = New System.Drawing.Point(4, 24)
        Me.CustomerTab.Name = "tpCustomer"
        Me.CustomerTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CustomerTab.Size = New System.Drawing.Size(882, 272)
        Me.CustomerTab.TabIndex = 0
        Me.CustomerTab.Text = "Customer"
        Me.CustomerTab.UseVisualStyleBackColor = True
        '
        'CustomerLayoutPanel
        '
        Me.CustomerLayoutPanel.ColumnCount = 3
        Me.CustomerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.CustomerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.CustomerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerTitleLabel, 0, 0)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerNoteLabel, 0, 1)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerLegendLabel, 0, 2)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerActiveLabel, 1, 0)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerInactiveLabel, 1, 1)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerTerminatedLabel, 1, 2)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerActiveColorButton, 2, 0)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerInactiveColorButton, 2, 1)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerTerminatedColorButton, 2, 2)
        Me.CustomerLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomerLayoutPanel.Name = "TableLayoutPanel1"
        Me.CustomerLayoutPanel.RowCount = 3
        Me.CustomerLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.CustomerLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.CustomerLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.CustomerLayoutPanel.Size = New System.Drawing.Size(876, 266)
        Me.CustomerLayoutPanel.TabIndex = 0
        '
        'CustomerTerminatedColorButton
        '
        Me.CustomerTerminatedColorButton.Location = New System.Drawing.Point(457, 59)
        Me.CustomerTerminatedColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CustomerTerminatedColorButton.Name = "cmdChangeCustomerTerminatedColor"
        Me.CustomerTerminatedColorButton.Size = New System.Drawing.Size(419, 46)
        Me.CustomerTerminatedColorButton.TabIndex = 8
        Me.CustomerTerminatedColorButton.Text = "s"
        Me.CustomerTerminatedColorButton.UseVisualStyleBackColor = True
        '
        'CustomerInactiveColorButton
        '
        Me.CustomerInactiveColorButton.Location = New System.Drawing.Point(457, 118)
        Me.CustomerInactiveColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CustomerInactiveColorButton.Name = "cmdChangeCustomerInactiveColor"
        Me.CustomerInactiveColorButton.Size = New System.Drawing.Size(419, 46)
        Me.CustomerInactiveColorButton.TabIndex = 7
        Me.CustomerInactiveColorButton.Text = "s"
        Me.CustomerInactiveColorButton.UseVisualStyleBackColor = True
        '
        'CustomerTerminatedLabel
        '
        Me.CustomerTerminatedLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.CustomerTerminatedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerTerminatedLabel.Location = New System.Drawing.Point(3, 59)
        Me.CustomerTerminatedLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CustomerTerminatedLabel.Name = "lblCustomerTerminated"
        Me.CustomerTerminatedLabel.Size = New System.Drawing.Size(419, 46)
        Me.CustomerTerminatedLabel.TabIndex = 6
        Me.CustomerTerminatedLabel.Text = "d"
        Me.CustomerTerminatedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomerInactiveLabel
        '
        Me.CustomerInactiveLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.CustomerInactiveLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerInactiveLabel.Location = New System.Drawing.Point(3, 118)
        Me.CustomerInactiveLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CustomerInactiveLabel.Name = "lblCustomerInactive"
        Me.CustomerInactiveLabel.Size = New System.Drawing.Size(419, 46)
        Me.CustomerInactiveLabel.TabIndex = 5
        Me.CustomerInactiveLabel.Text = "d"
        Me.CustomerInactiveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomerActiveColorButton
        '
        Me.CustomerActiveColorButton.Location = New System.Drawing.Point(457, 3)
        Me.CustomerActiveColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CustomerActiveColorButton.Name = "cmdChangeCustomerActiveColor"
        Me.CustomerActiveColorButton.Size = New System.Drawing.Size(419, 46)
        Me.CustomerActiveColorButton.TabIndex = 4
        Me.CustomerActiveColorButton.Text = "s"
        Me.CustomerActiveColorButton.UseVisualStyleBackColor = True
        '
        'CustomerActiveLabel
        '
        Me.CustomerActiveLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.CustomerActiveLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerActiveLabel.Location = New System.Drawing.Point(3, 5)
        Me.CustomerActiveLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CustomerActiveLabel.Name = "lblCustomerActive"
        Me.CustomerActiveLabel.Size = New System.Drawing.Size(419, 46)
        Me.CustomerActiveLabel.TabIndex = 3
        Me.CustomerActiveLabel.Text = "d"
        Me.CustomerActiveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomerLegendLabel
        '
        Me.CustomerLegendLabel.AutoSize = True
        Me.CustomerLegendLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerLegendLabel.Location = New System.Drawing.Point(3, 39)
        Me.CustomerLegendLabel.Name = "Label3"
        Me.CustomerLegendLabel.Size = New System.Drawing.Size(425, 69)
        Me.CustomerLegendLabel.TabIndex = 2
        Me.CustomerLegendLabel.Text = "Change the displayed text and background color for Active Customers"
        Me.CustomerLegendLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNoteLabel
        '
        Me.CustomerNoteLabel.AutoSize = True
        Me.CustomerNoteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerNoteLabel.Location = New System.Drawing.Point(3, 98)
        Me.CustomerNoteLabel.Name = "Label2"
        Me.CustomerNoteLabel.Size = New System.Drawing.Size(425, 69)
        Me.CustomerNoteLabel.TabIndex = 1
        Me.CustomerNoteLabel.Text = "Change the displayed text and background color for Inactive Customers"
        Me.CustomerNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerTitleLabel
        '
        Me.CustomerTitleLabel.AutoSize = True
        Me.CustomerTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerTitleLabel.Location = New System.Drawing.Point(3, 0)
        Me.CustomerTitleLabel.Name = "Label1"
        Me.CustomerTitleLabel.Size = New System.Drawing.Size(425, 69)
        Me.CustomerTitleLabel.TabIndex = 0
        Me.CustomerTitleLabel.Text = "Change the displayed text and background color for Terminated Customers"
        Me.CustomerTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductTab
        '
        Me.ProductTab.Controls.Add(Me.ProductLayoutPanel)
        Me.ProductTab.Location = New System.Drawing.Point(4, 24)
        Me.ProductTab.Name = "tpProduct"
        Me.ProductTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ProductTab.Size = New System.Drawing.Size(882, 272)
        Me.ProductTab.TabIndex = 1
        Me.ProductTab.Text = "Product"
        Me.ProductTab.UseVisualStyleBackColor = True
        '
        'ProductLayoutPanel
        '
        Me.ProductLayoutPanel.ColumnCount = 3
        Me.ProductLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ProductLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ProductLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ProductLayoutPanel.Controls.Add(Me.ProductTitleLabel, 0, 0)
        Me.ProductLayoutPanel.Controls.Add(Me.ProductNoteLabel, 0, 1)
        Me.ProductLayoutPanel.Controls.Add(Me.ProductActiveLabel, 1, 0)
        Me.ProductLayoutPanel.Controls.Add(Me.ProductInactiveLabel, 1, 1)
        Me.ProductLayoutPanel.Controls.Add(Me.ProductActiveColorButton, 2, 0)
        Me.ProductLayoutPanel.Controls.Add(Me.ProductInactiveColorButton, 2, 1)
        Me.ProductLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.ProductLayoutPanel.Name = "TableLayoutPanel2"
        Me.ProductLayoutPanel.RowCount = 2
        Me.ProductLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ProductLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ProductLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ProductLayoutPanel.Size = New System.Drawing.Size(876, 266)
        Me.ProductLayoutPanel.TabIndex = 0
        '
        'ProductInactiveColorButton
        '
        Me.ProductInactiveColorButton.Location = New System.Drawing.Point(457, 59)
        Me.ProductInactiveColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.ProductInactiveColorButton.Name = "cmdChangeProductInactiveColor"
        Me.ProductInactiveColorButton.Size = New System.Drawing.Size(419, 46)
        Me.ProductInactiveColorButton.TabIndex = 13
        Me.ProductInactiveColorButton.Text = "s"
        Me.ProductInactiveColorButton.UseVisualStyleBackColor = True
        '
        'ProductInactiveLabel
        '
        Me.ProductInactiveLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.ProductInactiveLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductInactiveLabel.Location = New System.Drawing.Point(3, 59)
        Me.ProductInactiveLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductInactiveLabel.Name = "lblProductInactive"
        Me.ProductInactiveLabel.Size = New System.Drawing.Size(419, 46)
        Me.ProductInactiveLabel.TabIndex = 10
        Me.ProductInactiveLabel.Text = "d"
        Me.ProductInactiveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductActiveColorButton
        '
        Me.ProductActiveColorButton.Location = New System.Drawing.Point(457, 3)
        Me.ProductActiveColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.ProductActiveColorButton.Name = "cmdChangeProductActiveColor"
        Me.ProductActiveColorButton.Size = New System.Drawing.Size(419, 46)
        Me.ProductActiveColorButton.TabIndex = 9
        Me.ProductActiveColorButton.Text = "s"
        Me.ProductActiveColorButton.UseVisualStyleBackColor = True
        '
        'ProductActiveLabel
        '
        Me.ProductActiveLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.ProductActiveLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductActiveLabel.Location = New System.Drawing.Point(3, 5)
        Me.ProductActiveLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ProductActiveLabel.Name = "lblProductActive"
        Me.ProductActiveLabel.Size = New System.Drawing.Size(419, 46)
        Me.ProductActiveLabel.TabIndex = 8
        Me.ProductActiveLabel.Text = "d"
        Me.ProductActiveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductTitleLabel
        '
        Me.ProductTitleLabel.AutoSize = True
        Me.ProductTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductTitleLabel.Location = New System.Drawing.Point(3, 0)
        Me.ProductTitleLabel.Name = "Label4"
        Me.ProductTitleLabel.Size = New System.Drawing.Size(100, 23)
        Me.ProductTitleLabel.TabIndex = 0
        Me.ProductTitleLabel.Text = "Change the displayed text and background color for Active Products"
        Me.ProductTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductNoteLabel
        '
        Me.ProductNoteLabel.AutoSize = True
        Me.ProductNoteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductNoteLabel.Location = New System.Drawing.Point(3, 59)
        Me.ProductNoteLabel.Name = "Label5"
        Me.ProductNoteLabel.Size = New System.Drawing.Size(100, 23)
        Me.ProductNoteLabel.TabIndex = 1
        Me.ProductNoteLabel.Text = "Change the displayed text and background color for Inactive Products"
        Me.ProductNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceTab
        '
        Me.InvoiceTab.Controls.Add(Me.InvoiceLayoutPanel)
        Me.InvoiceTab.Location = New System.Drawing.Point(4, 24)
        Me.InvoiceTab.Name = "tpInvoice"
        Me.InvoiceTab.Size = New System.Drawing.Size(882, 272)
        Me.InvoiceTab.TabIndex = 2
        Me.InvoiceTab.Text = "Invoice"
        Me.InvoiceTab.UseVisualStyleBackColor = True
        '
        'InvoiceLayoutPanel
        '
        Me.InvoiceLayoutPanel.ColumnCount = 3
        Me.InvoiceLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InvoiceLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InvoiceLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoiceLegendLabel, 0, 0)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoiceNoteLabel, 0, 1)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoiceTitleLabel, 0, 2)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoicePendingLabel, 1, 0)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoicePaidLabel, 1, 1)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoiceVoidLabel, 1, 2)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoicePendingColorButton, 2, 0)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoicePaidColorButton, 2, 1)
        Me.InvoiceLayoutPanel.Controls.Add(Me.InvoiceVoidColorButton, 2, 2)
        Me.InvoiceLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.InvoiceLayoutPanel.Name = "TableLayoutPanel3"
        Me.InvoiceLayoutPanel.RowCount = 3
        Me.InvoiceLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InvoiceLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.InvoiceLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.InvoiceLayoutPanel.Size = New System.Drawing.Size(876, 266)
        Me.InvoiceLayoutPanel.TabIndex = 0
        '
        'InvoiceVoidColorButton
        '
        Me.InvoiceVoidColorButton.Location = New System.Drawing.Point(457, 118)
        Me.InvoiceVoidColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.InvoiceVoidColorButton.Name = "cmdChangeInvoiceVoidColor"
        Me.InvoiceVoidColorButton.Size = New System.Drawing.Size(419, 46)
        Me.InvoiceVoidColorButton.TabIndex = 13
        Me.InvoiceVoidColorButton.Text = "s"
        Me.InvoiceVoidColorButton.UseVisualStyleBackColor = True
        '
        'InvoicePaidColorButton
        '
        Me.InvoicePaidColorButton.Location = New System.Drawing.Point(457, 59)
        Me.InvoicePaidColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.InvoicePaidColorButton.Name = "cmdChangeInvoicePaidColor"
        Me.InvoicePaidColorButton.Size = New System.Drawing.Size(419, 46)
        Me.InvoicePaidColorButton.TabIndex = 12
        Me.InvoicePaidColorButton.Text = "s"
        Me.InvoicePaidColorButton.UseVisualStyleBackColor = True
        '
        'InvoiceVoidLabel
        '
        Me.InvoiceVoidLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.InvoiceVoidLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoiceVoidLabel.Location = New System.Drawing.Point(3, 118)
        Me.InvoiceVoidLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.InvoiceVoidLabel.Name = "lblInvoiceVoid"
        Me.InvoiceVoidLabel.Size = New System.Drawing.Size(419, 46)
        Me.InvoiceVoidLabel.TabIndex = 11
        Me.InvoiceVoidLabel.Text = "d"
        Me.InvoiceVoidLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InvoicePaidLabel
        '
        Me.InvoicePaidLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.InvoicePaidLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoicePaidLabel.Location = New System.Drawing.Point(3, 59)
        Me.InvoicePaidLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.InvoicePaidLabel.Name = "lblInvoicePaid"
        Me.InvoicePaidLabel.Size = New System.Drawing.Size(419, 46)
        Me.InvoicePaidLabel.TabIndex = 10
        Me.InvoicePaidLabel.Text = "d"
        Me.InvoicePaidLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InvoicePendingColorButton
        '
        Me.InvoicePendingColorButton.Location = New System.Drawing.Point(457, 3)
        Me.InvoicePendingColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.InvoicePendingColorButton.Name = "cmdChangeInvoicePendingColor"
        Me.InvoicePendingColorButton.Size = New System.Drawing.Size(419, 46)
        Me.InvoicePendingColorButton.TabIndex = 9
        Me.InvoicePendingColorButton.Text = "s"
        Me.InvoicePendingColorButton.UseVisualStyleBackColor = True
        '
        'InvoicePendingLabel
        '
        Me.InvoicePendingLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.InvoicePendingLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoicePendingLabel.Location = New System.Drawing.Point(3, 5)
        Me.InvoicePendingLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.InvoicePendingLabel.Name = "lblInvoicePending"
        Me.InvoicePendingLabel.Size = New System.Drawing.Size(419, 46)
        Me.InvoicePendingLabel.TabIndex = 8
        Me.InvoicePendingLabel.Text = "d"
        Me.InvoicePendingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InvoiceTitleLabel
        '
        Me.InvoiceTitleLabel.AutoSize = True
        Me.InvoiceTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoiceTitleLabel.Location = New System.Drawing.Point(3, 39)
        Me.InvoiceTitleLabel.Name = "Label9"
        Me.InvoiceTitleLabel.Size = New System.Drawing.Size(420, 69)
        Me.InvoiceTitleLabel.TabIndex = 7
        Me.InvoiceTitleLabel.Text = "Change the displayed text and background color for Paid ( OR NOT Pending) Invoices"
        Me.InvoiceTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceNoteLabel
        '
        Me.InvoiceNoteLabel.AutoSize = True
        Me.InvoiceNoteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoiceNoteLabel.Location = New System.Drawing.Point(3, 98)
        Me.InvoiceNoteLabel.Name = "Label10"
        Me.InvoiceNoteLabel.Size = New System.Drawing.Size(420, 69)
        Me.InvoiceNoteLabel.TabIndex = 6
        Me.InvoiceNoteLabel.Text = "Change the displayed text and background color for Void Invoices"
        Me.InvoiceNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceLegendLabel
        '
        Me.InvoiceLegendLabel.AutoSize = True
        Me.InvoiceLegendLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoiceLegendLabel.Location = New System.Drawing.Point(3, 0)
        Me.InvoiceLegendLabel.Name = "Label11"
        Me.InvoiceLegendLabel.Size = New System.Drawing.Size(420, 69)
        Me.InvoiceLegendLabel.TabIndex = 5
        Me.InvoiceLegendLabel.Text = "Change the displayed text and background color for Pending Invoices"
        Me.InvoiceLegendLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(724, 330)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(90, 30)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(824, 330)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.Size = New System.Drawing.Size(90, 30)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'QuoteTab
        '
        Me.QuoteTab.Controls.Add(Me.QuoteLayoutPanel)
        Me.QuoteTab.Location = New System.Drawing.Point(4, 24)
        Me.QuoteTab.Name = "tpQuote"
        Me.QuoteTab.Padding = New System.Windows.Forms.Padding(3)
        Me.QuoteTab.Size = New System.Drawing.Size(882, 272)
        Me.QuoteTab.TabIndex = 3
        Me.QuoteTab.Text = "Quote"
        Me.QuoteTab.UseVisualStyleBackColor = True
        '
        'QuoteLayoutPanel
        '
        Me.QuoteLayoutPanel.ColumnCount = 3
        Me.QuoteLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.QuoteLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.QuoteLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteNoteLabel, 0, 1)
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteNewColorButton, 2, 0)
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteConvertedLabel, 1, 1)
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteConvertedColorButton, 2, 1)
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteTitleLabel, 0, 0)
        Me.QuoteLayoutPanel.Controls.Add(Me.QuoteNewLabel, 1, 0)
        Me.QuoteLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.QuoteLayoutPanel.Name = "TableLayoutPanel4"
        Me.QuoteLayoutPanel.RowCount = 2
        Me.QuoteLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.QuoteLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.QuoteLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.QuoteLayoutPanel.Size = New System.Drawing.Size(876, 266)
        Me.QuoteLayoutPanel.TabIndex = 0
        '
        'QuoteTitleLabel
        '
        Me.QuoteTitleLabel.AutoSize = True
        Me.QuoteTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuoteTitleLabel.Location = New System.Drawing.Point(3, 0)
        Me.QuoteTitleLabel.Name = "Label6"
        Me.QuoteTitleLabel.Size = New System.Drawing.Size(425, 123)
        Me.QuoteTitleLabel.TabIndex = 0
        Me.QuoteTitleLabel.Text = "Change the displayed text and background color for Converted Quotes"
        Me.QuoteTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'QuoteConvertedColorButton
        '
        Me.QuoteConvertedColorButton.Location = New System.Drawing.Point(443, 138)
        Me.QuoteConvertedColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.QuoteConvertedColorButton.Name = "cmdChangeQuoteConvertedColor"
        Me.QuoteConvertedColorButton.Size = New System.Drawing.Size(428, 123)
        Me.QuoteConvertedColorButton.TabIndex = 1
        Me.QuoteConvertedColorButton.Text = "s"
        Me.QuoteConvertedColorButton.UseVisualStyleBackColor = True
        '
        'QuoteNoteLabel
        '
        Me.QuoteNoteLabel.AutoSize = True
        Me.QuoteNoteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuoteNoteLabel.Location = New System.Drawing.Point(3, 5)
        Me.QuoteNoteLabel.Name = "Label7"
        Me.QuoteNoteLabel.Size = New System.Drawing.Size(425, 123)
        Me.QuoteNoteLabel.TabIndex = 1
        Me.QuoteNoteLabel.Text = "Change the displayed text and background color for New Quotes"
        Me.QuoteNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'QuoteNewColorButton
        '
        Me.QuoteNewColorButton.Location = New System.Drawing.Point(443, 3)
        Me.QuoteNewColorButton.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.QuoteNewColorButton.Name = "cmdChangeQuoteNewColor"
        Me.QuoteNewColorButton.Size = New System.Drawing.Size(428, 123)
        Me.QuoteNewColorButton.TabIndex = 1
        Me.QuoteNewColorButton.Text = "s"
        Me.QuoteNewColorButton.UseVisualStyleBackColor = True
        '
        'QuoteConvertedLabel
        '
        Me.QuoteConvertedLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.QuoteConvertedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuoteConvertedLabel.Location = New System.Drawing.Point(445, 138)
        Me.QuoteConvertedLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.QuoteConvertedLabel.Name = "lblQuoteConverted"
        Me.QuoteConvertedLabel.Size = New System.Drawing.Size(1, 113)
        Me.QuoteConvertedLabel.TabIndex = 2
        Me.QuoteConvertedLabel.Text = "d"
        Me.QuoteConvertedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QuoteNewLabel
        '
        Me.QuoteNewLabel.BackColor = System.Drawing.Color.FromArgb(0, 255, 255)
        Me.QuoteNewLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuoteNewLabel.Location = New System.Drawing.Point(445, 5)
        Me.QuoteNewLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.QuoteNewLabel.Name = "lblQuoteNew"
        Me.QuoteNewLabel.Size = New System.Drawing.Size(1, 113)
        Me.QuoteNewLabel.TabIndex = 2
        Me.QuoteNewLabel.Text = "d"
        Me.QuoteNewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusColorSettingsForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(924, 369)
        Me.Controls.Add(Me.SettingsTabs)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StatusColorSettingsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Err"
        Me.SettingsTabs.ResumeLayout(False)
        Me.CustomerTab.ResumeLayout(False)
        Me.CustomerLayoutPanel.ResumeLayout(False)
        Me.CustomerLayoutPanel.PerformLayout()
        Me.ProductTab.ResumeLayout(False)
        Me.ProductLayoutPanel.ResumeLayout(False)
        Me.ProductLayoutPanel.PerformLayout()
        Me.InvoiceTab.ResumeLayout(False)
        Me.InvoiceLayoutPanel.ResumeLayout(False)
        Me.InvoiceLayoutPanel.PerformLayout()
        Me.QuoteTab.ResumeLayout(False)
        Me.QuoteLayoutPanel.ResumeLayout(False)
        Me.QuoteLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SettingsTabs As System.Windows.Forms.TabControl
    Friend WithEvents CustomerTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomerTerminatedColorButton As System.Windows.Forms.Button
    Friend WithEvents CustomerInactiveColorButton As System.Windows.Forms.Button
    Friend WithEvents CustomerTerminatedLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerInactiveLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerActiveColorButton As System.Windows.Forms.Button
    Friend WithEvents CustomerActiveLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerLegendLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNoteLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProductTab As System.Windows.Forms.TabPage
    Friend WithEvents ProductInactiveColorButton As System.Windows.Forms.Button
    Friend WithEvents ProductInactiveLabel As System.Windows.Forms.Label
    Friend WithEvents ProductActiveColorButton As System.Windows.Forms.Button
    Friend WithEvents ProductActiveLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceTab As System.Windows.Forms.TabPage
    Friend WithEvents InvoiceVoidColorButton As System.Windows.Forms.Button
    Friend WithEvents InvoicePaidColorButton As System.Windows.Forms.Button
    Friend WithEvents InvoiceVoidLabel As System.Windows.Forms.Label
    Friend WithEvents InvoicePaidLabel As System.Windows.Forms.Label
    Friend WithEvents InvoicePendingColorButton As System.Windows.Forms.Button
    Friend WithEvents InvoicePendingLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceTitleLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceNoteLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceLegendLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CustomerLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProductLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProductTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProductNoteLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents QuoteTab As System.Windows.Forms.TabPage
    Friend WithEvents QuoteLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents QuoteTitleLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteConvertedColorButton As System.Windows.Forms.Button
    Friend WithEvents QuoteNoteLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteNewColorButton As System.Windows.Forms.Button
    Friend WithEvents QuoteConvertedLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteNewLabel As System.Windows.Forms.Label
End Class
