Partial Friend Class InvoiceEditForm
    Inherits DataEditForm

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As Global.System.ComponentModel.ComponentResourceManager = New Global.System.ComponentModel.ComponentResourceManager(GetType(InvoiceEditForm))
        Me.MainTabs = New Global.System.Windows.Forms.TabControl()
        Me.GeneralTab = New Global.System.Windows.Forms.TabPage()
        Me.ItemsSplitContainer = New Global.System.Windows.Forms.SplitContainer()
        Me.ItemsPaymentsTabs = New Global.System.Windows.Forms.TabControl()
        Me.ItemsTab = New Global.System.Windows.Forms.TabPage()
        Me.InvoiceBodyGrid = New Global.System.Windows.Forms.DataGridView()
        Me.BodyCommandsPanel = New Global.System.Windows.Forms.Panel()
        Me.DeleteItemButton = New Global.System.Windows.Forms.Button()
        Me.EditItemButton = New Global.System.Windows.Forms.Button()
        Me.PaymentsTab = New Global.System.Windows.Forms.TabPage()
        Me.PaymentGrid = New Global.System.Windows.Forms.DataGridView()
        Me.PaymentCommandsPanel = New Global.System.Windows.Forms.Panel()
        Me.AddPaymentButton = New Global.System.Windows.Forms.Button()
        Me.ApplyCreditButton = New Global.System.Windows.Forms.Button()
        Me.VoidPaymentButton = New Global.System.Windows.Forms.Button()
        Me.EditPaymentButton = New Global.System.Windows.Forms.Button()
        Me.DeletePaymentButton = New Global.System.Windows.Forms.Button()
        Me.CustomFieldGrid = New Global.System.Windows.Forms.DataGridView()
        Me.CustomFieldHeaderLabel = New Global.System.Windows.Forms.Label()
        Me.FixedHeightLabel = New Global.System.Windows.Forms.Label()
        Me.ButtonsPanel = New Global.System.Windows.Forms.Panel()
        Me.MainLayoutPanel = New Global.System.Windows.Forms.TableLayoutPanel()
        Me.InvoiceDatePicker = New Global.System.Windows.Forms.DateTimePicker()
        Me.TitleLabel = New Global.System.Windows.Forms.Label()
        Me.IdCaptionLabel = New Global.System.Windows.Forms.Label()
        Me.IdTextBox = New Global.System.Windows.Forms.TextBox()
        Me.OrderIdTextBox = New Global.System.Windows.Forms.TextBox()
        Me.Label7 = New Global.System.Windows.Forms.Label()
        Me.DateCaptionLabel = New Global.System.Windows.Forms.Label()
        Me.StatusCaptionLabel = New Global.System.Windows.Forms.Label()
        Me.Label8 = New Global.System.Windows.Forms.Label()
        Me.NotesCaptionLabel = New Global.System.Windows.Forms.Label()
        Me.SalesRepNameCombo = New Global.System.Windows.Forms.ComboBox()
        Me.PaymentTermCombo = New Global.System.Windows.Forms.ComboBox()
        Me.ShipViaCombo = New Global.System.Windows.Forms.ComboBox()
        Me.DueDateTextBox = New Global.System.Windows.Forms.TextBox()
        Me.Label5 = New Global.System.Windows.Forms.Label()
        Me.ShipDatePicker = New Global.System.Windows.Forms.DateTimePicker()
        Me.CalculatedGroup = New Global.System.Windows.Forms.GroupBox()
        Me.StatusLabel = New Global.System.Windows.Forms.Label()
        Me.EmailBalanceLabel = New Global.System.Windows.Forms.Label()
        Me.EmailErrorLabel = New Global.System.Windows.Forms.Label()
        Me.EmailDateLabel = New Global.System.Windows.Forms.Label()
        Me.ItemsCountLabel = New Global.System.Windows.Forms.Label()
        Me.ItemsHeadingLabel = New Global.System.Windows.Forms.Label()
        Me.StatusTwoLabel = New Global.System.Windows.Forms.Label()
        Me.TotalLabel = New Global.System.Windows.Forms.Label()
        Me.Tax2Label = New Global.System.Windows.Forms.Label()
        Me.StatusTwoCombo = New Global.System.Windows.Forms.ComboBox()
        Me.Tax2NameLabel = New Global.System.Windows.Forms.Label()
        Me.Tax1Label = New Global.System.Windows.Forms.Label()
        Me.Tax1NameLabel = New Global.System.Windows.Forms.Label()
        Me.ItemsTotalLabel = New Global.System.Windows.Forms.Label()
        Me.Label9 = New Global.System.Windows.Forms.Label()
        Me.BalanceDueLabel = New Global.System.Windows.Forms.Label()
        Me.PaymentsLabel = New Global.System.Windows.Forms.Label()
        Me.ShippingCostLabel = New Global.System.Windows.Forms.Label()
        Me.SubTotalLabel = New Global.System.Windows.Forms.Label()
        Me.Label14 = New Global.System.Windows.Forms.Label()
        Me.Label13 = New Global.System.Windows.Forms.Label()
        Me.Label12 = New Global.System.Windows.Forms.Label()
        Me.Label11 = New Global.System.Windows.Forms.Label()
        Me.Label10 = New Global.System.Windows.Forms.Label()
        Me.CustomerShipToTabs = New Global.System.Windows.Forms.TabControl()
        Me.CustomerTab = New Global.System.Windows.Forms.TabPage()
        Me.CustomerLayoutPanel = New Global.System.Windows.Forms.TableLayoutPanel()
        Me.CustomerCityLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerZipLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerEmailLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerAddressTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerAddressLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerCityStateTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerNameTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerZipTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerIdTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerIdLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerCountryTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerNameLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerCountryLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerStateLabel = New Global.System.Windows.Forms.Label()
        Me.CustomerPhoneTextBox = New Global.System.Windows.Forms.TextBox()
        Me.CustomerEmailTextBox = New Global.System.Windows.Forms.TextBox()
        Me.ShipToTab = New Global.System.Windows.Forms.TabPage()
        Me.ItemsLayoutPanel = New Global.System.Windows.Forms.TableLayoutPanel()
        Me.Label19 = New Global.System.Windows.Forms.Label()
        Me.ShipAddressTextBox = New Global.System.Windows.Forms.TextBox()
        Me.Label15 = New Global.System.Windows.Forms.Label()
        Me.ShipNameTextBox = New Global.System.Windows.Forms.TextBox()
        Me.Label20 = New Global.System.Windows.Forms.Label()
        Me.Label27 = New Global.System.Windows.Forms.Label()
        Me.Label17 = New Global.System.Windows.Forms.Label()
        Me.Label18 = New Global.System.Windows.Forms.Label()
        Me.ShipCityStateTextBox = New Global.System.Windows.Forms.TextBox()
        Me.ShipZipTextBox = New Global.System.Windows.Forms.TextBox()
        Me.ShipCountryTextBox = New Global.System.Windows.Forms.TextBox()
        Me.ShipContactTextBox = New Global.System.Windows.Forms.TextBox()
        Me.SelectShipAddressButton = New Global.System.Windows.Forms.Button()
        Me.NotesTabPage = New Global.System.Windows.Forms.TabPage()
        Me.NotesTextBox = New Global.System.Windows.Forms.TextBox()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        CType(Me.ItemsSplitContainer, Global.System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemsSplitContainer.Panel1.SuspendLayout()
        Me.ItemsSplitContainer.Panel2.SuspendLayout()
        Me.ItemsSplitContainer.SuspendLayout()
        Me.ItemsPaymentsTabs.SuspendLayout()
        Me.ItemsTab.SuspendLayout()
        CType(Me.InvoiceBodyGrid, Global.System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyCommandsPanel.SuspendLayout()
        Me.PaymentsTab.SuspendLayout()
        CType(Me.PaymentGrid, Global.System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PaymentCommandsPanel.SuspendLayout()
        CType(Me.CustomFieldGrid, Global.System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonsPanel.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        Me.CalculatedGroup.SuspendLayout()
        Me.CustomerShipToTabs.SuspendLayout()
        Me.CustomerTab.SuspendLayout()
        Me.CustomerLayoutPanel.SuspendLayout()
        Me.ShipToTab.SuspendLayout()
        Me.ItemsLayoutPanel.SuspendLayout()
        Me.NotesTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Margin = New Global.System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New Global.System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.ContentPanel.Size = New Global.System.Drawing.Size(884, 511)
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New Global.System.Drawing.Point(0, 511)
        Me.BottomPanel.Margin = New Global.System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New Global.System.Windows.Forms.Padding(0, 8, 8, 8)
        Me.BottomPanel.Size = New Global.System.Drawing.Size(884, 50)
        '
        'CloseButton
        '
        Me.CloseButton.Location = New Global.System.Drawing.Point(797, 6)
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left) _
            Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.NotesTabPage)
        Me.MainTabs.Location = New Global.System.Drawing.Point(5, 5)
        Me.MainTabs.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New Global.System.Drawing.Size(874, 506)
        Me.MainTabs.TabIndex = 1
        '
        'GeneralTab
        '
        Me.GeneralTab.AutoScroll = True
        Me.GeneralTab.BackgroundImageLayout = Global.System.Windows.Forms.ImageLayout.Stretch
        Me.GeneralTab.Controls.Add(Me.ItemsSplitContainer)
        Me.GeneralTab.Controls.Add(Me.FixedHeightLabel)
        Me.GeneralTab.Controls.Add(Me.ButtonsPanel)
        Me.GeneralTab.Location = New Global.System.Drawing.Point(4, 22)
        Me.GeneralTab.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GeneralTab.Size = New Global.System.Drawing.Size(866, 480)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = ""
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'ItemsSplitContainer
        '
        Me.ItemsSplitContainer.Anchor = CType((((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left) _
            Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ItemsSplitContainer.BackColor = Global.System.Drawing.Color.SkyBlue
        Me.ItemsSplitContainer.Location = New Global.System.Drawing.Point(3, 234)
        Me.ItemsSplitContainer.Name = "ItemsSplitContainer"
        Me.ItemsSplitContainer.Orientation = Global.System.Windows.Forms.Orientation.Horizontal
        '
        'ItemsSplitContainer.Panel1
        '
        Me.ItemsSplitContainer.Panel1.BackColor = Global.System.Drawing.Color.White
        Me.ItemsSplitContainer.Panel1.Controls.Add(Me.ItemsPaymentsTabs)
        Me.ItemsSplitContainer.Panel1MinSize = 0
        '
        'ItemsSplitContainer.Panel2
        '
        Me.ItemsSplitContainer.Panel2.BackColor = Global.System.Drawing.Color.White
        Me.ItemsSplitContainer.Panel2.Controls.Add(Me.CustomFieldGrid)
        Me.ItemsSplitContainer.Panel2.Controls.Add(Me.CustomFieldHeaderLabel)
        Me.ItemsSplitContainer.Panel2MinSize = 0
        Me.ItemsSplitContainer.Size = New Global.System.Drawing.Size(860, 244)
        Me.ItemsSplitContainer.SplitterDistance = 160
        Me.ItemsSplitContainer.TabIndex = 2
        '
        'ItemsPaymentsTabs
        '
        Me.ItemsPaymentsTabs.Controls.Add(Me.ItemsTab)
        Me.ItemsPaymentsTabs.Controls.Add(Me.PaymentsTab)
        Me.ItemsPaymentsTabs.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.ItemsPaymentsTabs.Location = New Global.System.Drawing.Point(0, 0)
        Me.ItemsPaymentsTabs.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ItemsPaymentsTabs.Name = "ItemsPaymentsTabs"
        Me.ItemsPaymentsTabs.SelectedIndex = 0
        Me.ItemsPaymentsTabs.Size = New Global.System.Drawing.Size(860, 160)
        Me.ItemsPaymentsTabs.TabIndex = 0
        '
        'ItemsTab
        '
        Me.ItemsTab.Controls.Add(Me.InvoiceBodyGrid)
        Me.ItemsTab.Controls.Add(Me.BodyCommandsPanel)
        Me.ItemsTab.Location = New Global.System.Drawing.Point(4, 22)
        Me.ItemsTab.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ItemsTab.Name = "ItemsTab"
        Me.ItemsTab.Padding = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ItemsTab.Size = New Global.System.Drawing.Size(852, 134)
        Me.ItemsTab.TabIndex = 0
        Me.ItemsTab.Text = ""
        Me.ItemsTab.UseVisualStyleBackColor = True
        '
        'InvoiceBodyGrid
        '
        Me.InvoiceBodyGrid.AutoSizeRowsMode = Global.System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.InvoiceBodyGrid.BackgroundColor = Global.System.Drawing.Color.White
        Me.InvoiceBodyGrid.BorderStyle = Global.System.Windows.Forms.BorderStyle.Fixed3D
        Me.InvoiceBodyGrid.ColumnHeadersHeightSizeMode = Global.System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.InvoiceBodyGrid.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.InvoiceBodyGrid.Location = New Global.System.Drawing.Point(3, 34)
        Me.InvoiceBodyGrid.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.InvoiceBodyGrid.Name = "InvoiceBodyGrid"
        Me.InvoiceBodyGrid.RowTemplate.Height = 24
        Me.InvoiceBodyGrid.Size = New Global.System.Drawing.Size(846, 98)
        Me.InvoiceBodyGrid.TabIndex = 0
        '
        'BodyCommandsPanel
        '
        Me.BodyCommandsPanel.Controls.Add(Me.DeleteItemButton)
        Me.BodyCommandsPanel.Controls.Add(Me.EditItemButton)
        Me.BodyCommandsPanel.Dock = Global.System.Windows.Forms.DockStyle.Top
        Me.BodyCommandsPanel.Location = New Global.System.Drawing.Point(3, 2)
        Me.BodyCommandsPanel.Name = "BodyCommandsPanel"
        Me.BodyCommandsPanel.Size = New Global.System.Drawing.Size(846, 32)
        Me.BodyCommandsPanel.TabIndex = 0
        '
        'DeleteItemButton
        '
        Me.DeleteItemButton.Location = New Global.System.Drawing.Point(0, 6)
        Me.DeleteItemButton.Name = "DeleteItemButton"
        Me.DeleteItemButton.Size = New Global.System.Drawing.Size(75, 23)
        Me.DeleteItemButton.TabIndex = 1
        Me.DeleteItemButton.Text = ""
        Me.DeleteItemButton.UseVisualStyleBackColor = True
        '
        'EditItemButton
        '
        Me.EditItemButton.Location = New Global.System.Drawing.Point(81, 6)
        Me.EditItemButton.Name = "EditItemButton"
        Me.EditItemButton.Size = New Global.System.Drawing.Size(75, 23)
        Me.EditItemButton.TabIndex = 2
        Me.EditItemButton.Text = ""
        Me.EditItemButton.UseVisualStyleBackColor = True
        '
        'PaymentsTab
        '
        Me.PaymentsTab.Controls.Add(Me.PaymentGrid)
        Me.PaymentsTab.Controls.Add(Me.PaymentCommandsPanel)
        Me.PaymentsTab.Location = New Global.System.Drawing.Point(4, 22)
        Me.PaymentsTab.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PaymentsTab.Name = "PaymentsTab"
        Me.PaymentsTab.Padding = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PaymentsTab.Size = New Global.System.Drawing.Size(852, 134)
        Me.PaymentsTab.TabIndex = 1
        Me.PaymentsTab.Text = ""
        Me.PaymentsTab.UseVisualStyleBackColor = True
        '
        'PaymentGrid
        '
        Me.PaymentGrid.BackgroundColor = Global.System.Drawing.Color.White
        Me.PaymentGrid.BorderStyle = Global.System.Windows.Forms.BorderStyle.Fixed3D
        Me.PaymentGrid.ColumnHeadersHeightSizeMode = Global.System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PaymentGrid.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.PaymentGrid.Location = New Global.System.Drawing.Point(3, 34)
        Me.PaymentGrid.Name = "PaymentGrid"
        Me.PaymentGrid.Size = New Global.System.Drawing.Size(846, 98)
        Me.PaymentGrid.TabIndex = 7
        '
        'PaymentCommandsPanel
        '
        Me.PaymentCommandsPanel.Controls.Add(Me.ApplyCreditButton)
        Me.PaymentCommandsPanel.Controls.Add(Me.VoidPaymentButton)
        Me.PaymentCommandsPanel.Controls.Add(Me.EditPaymentButton)
        Me.PaymentCommandsPanel.Controls.Add(Me.AddPaymentButton)
        Me.PaymentCommandsPanel.Controls.Add(Me.DeletePaymentButton)
        Me.PaymentCommandsPanel.Dock = Global.System.Windows.Forms.DockStyle.Top
        Me.PaymentCommandsPanel.Location = New Global.System.Drawing.Point(3, 2)
        Me.PaymentCommandsPanel.Name = "PaymentCommandsPanel"
        Me.PaymentCommandsPanel.Size = New Global.System.Drawing.Size(846, 32)
        Me.PaymentCommandsPanel.TabIndex = 6
        '
        'AddPaymentButton
        '
        Me.AddPaymentButton.Location = New Global.System.Drawing.Point(0, 6)
        Me.AddPaymentButton.Name = "AddPaymentButton"
        Me.AddPaymentButton.Size = New Global.System.Drawing.Size(75, 23)
        Me.AddPaymentButton.TabIndex = 1
        Me.AddPaymentButton.Text = ""
        Me.AddPaymentButton.UseVisualStyleBackColor = True
        '
        'EditPaymentButton
        '
        Me.EditPaymentButton.Location = New Global.System.Drawing.Point(81, 6)
        Me.EditPaymentButton.Name = "EditPaymentButton"
        Me.EditPaymentButton.Size = New Global.System.Drawing.Size(75, 23)
        Me.EditPaymentButton.TabIndex = 2
        Me.EditPaymentButton.Text = ""
        Me.EditPaymentButton.UseVisualStyleBackColor = True
        '
        'DeletePaymentButton
        '
        Me.DeletePaymentButton.Location = New Global.System.Drawing.Point(162, 6)
        Me.DeletePaymentButton.Name = "DeletePaymentButton"
        Me.DeletePaymentButton.Size = New Global.System.Drawing.Size(75, 23)
        Me.DeletePaymentButton.TabIndex = 3
        Me.DeletePaymentButton.Text = ""
        Me.DeletePaymentButton.UseVisualStyleBackColor = True
        '
        'VoidPaymentButton
        '
        Me.VoidPaymentButton.Location = New Global.System.Drawing.Point(243, 6)
        Me.VoidPaymentButton.Name = "VoidPaymentButton"
        Me.VoidPaymentButton.Size = New Global.System.Drawing.Size(100, 23)
        Me.VoidPaymentButton.TabIndex = 4
        Me.VoidPaymentButton.Text = ""
        Me.VoidPaymentButton.UseVisualStyleBackColor = True
        '
        'ApplyCreditButton
        '
        Me.ApplyCreditButton.Location = New Global.System.Drawing.Point(349, 6)
        Me.ApplyCreditButton.Name = "ApplyCreditButton"
        Me.ApplyCreditButton.Size = New Global.System.Drawing.Size(100, 23)
        Me.ApplyCreditButton.TabIndex = 5
        Me.ApplyCreditButton.Text = ""
        Me.ApplyCreditButton.UseVisualStyleBackColor = True
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.AutoSizeColumnsMode = Global.System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.AutoSizeRowsMode = Global.System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = Global.System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.CustomFieldGrid.Location = New Global.System.Drawing.Point(0, 23)
        Me.CustomFieldGrid.Name = "CustomFieldGrid"
        Me.CustomFieldGrid.Size = New Global.System.Drawing.Size(860, 57)
        Me.CustomFieldGrid.TabIndex = 0
        '
        'CustomFieldHeaderLabel
        '
        Me.CustomFieldHeaderLabel.AutoSize = True
        Me.CustomFieldHeaderLabel.Dock = Global.System.Windows.Forms.DockStyle.Top
        Me.CustomFieldHeaderLabel.Location = New Global.System.Drawing.Point(0, 0)
        Me.CustomFieldHeaderLabel.Name = "CustomFieldHeaderLabel"
        Me.CustomFieldHeaderLabel.Padding = New Global.System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.CustomFieldHeaderLabel.Size = New Global.System.Drawing.Size(0, 23)
        Me.CustomFieldHeaderLabel.TabIndex = 1
        Me.CustomFieldHeaderLabel.Text = ""
        '
        'FixedHeightLabel
        '
        Me.FixedHeightLabel.Location = New Global.System.Drawing.Point(7, 220)
        Me.FixedHeightLabel.Name = "FixedHeightLabel"
        Me.FixedHeightLabel.Size = New Global.System.Drawing.Size(5, 13)
        Me.FixedHeightLabel.TabIndex = 3
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.MainLayoutPanel)
        Me.ButtonsPanel.Controls.Add(Me.CalculatedGroup)
        Me.ButtonsPanel.Controls.Add(Me.CustomerShipToTabs)
        Me.ButtonsPanel.Dock = Global.System.Windows.Forms.DockStyle.Top
        Me.ButtonsPanel.Location = New Global.System.Drawing.Point(3, 2)
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Size = New Global.System.Drawing.Size(860, 232)
        Me.ButtonsPanel.TabIndex = 1
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 8
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayoutPanel.Controls.Add(Me.TitleLabel, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.IdTextBox, 1, 0)
        Me.MainLayoutPanel.Controls.Add(Me.StatusCaptionLabel, 2, 0)
        Me.MainLayoutPanel.Controls.Add(Me.InvoiceDatePicker, 3, 0)
        Me.MainLayoutPanel.Controls.Add(Me.DateCaptionLabel, 4, 0)
        Me.MainLayoutPanel.Controls.Add(Me.SalesRepNameCombo, 5, 0)
        Me.MainLayoutPanel.Controls.Add(Me.Label5, 6, 0)
        Me.MainLayoutPanel.Controls.Add(Me.ShipViaCombo, 7, 0)
        Me.MainLayoutPanel.Controls.Add(Me.Label8, 0, 1)
        Me.MainLayoutPanel.Controls.Add(Me.OrderIdTextBox, 1, 1)
        Me.MainLayoutPanel.Controls.Add(Me.IdCaptionLabel, 2, 1)
        Me.MainLayoutPanel.Controls.Add(Me.PaymentTermCombo, 3, 1)
        Me.MainLayoutPanel.Controls.Add(Me.Label7, 4, 1)
        Me.MainLayoutPanel.Controls.Add(Me.DueDateTextBox, 5, 1)
        Me.MainLayoutPanel.Controls.Add(Me.NotesCaptionLabel, 6, 1)
        Me.MainLayoutPanel.Controls.Add(Me.ShipDatePicker, 7, 1)
        Me.MainLayoutPanel.Dock = Global.System.Windows.Forms.DockStyle.Top
        Me.MainLayoutPanel.Location = New Global.System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.Padding = New Global.System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.MainLayoutPanel.RowCount = 2
        Me.MainLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Size = New Global.System.Drawing.Size(860, 64)
        Me.MainLayoutPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New Global.System.Drawing.Point(3, 8)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New Global.System.Drawing.Size(74, 28)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        Me.TitleLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'IdTextBox
        '
        Me.IdTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.IdTextBox.Location = New Global.System.Drawing.Point(83, 12)
        Me.IdTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.Size = New Global.System.Drawing.Size(121, 20)
        Me.IdTextBox.TabIndex = 0
        '
        'StatusCaptionLabel
        '
        Me.StatusCaptionLabel.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.StatusCaptionLabel.AutoSize = True
        Me.StatusCaptionLabel.Location = New Global.System.Drawing.Point(210, 8)
        Me.StatusCaptionLabel.Name = "StatusCaptionLabel"
        Me.StatusCaptionLabel.Size = New Global.System.Drawing.Size(74, 28)
        Me.StatusCaptionLabel.TabIndex = 1
        Me.StatusCaptionLabel.Text = ""
        Me.StatusCaptionLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceDatePicker
        '
        Me.InvoiceDatePicker.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.InvoiceDatePicker.Checked = False
        Me.InvoiceDatePicker.CustomFormat = ""
        Me.InvoiceDatePicker.Format = Global.System.Windows.Forms.DateTimePickerFormat.Custom
        Me.InvoiceDatePicker.Location = New Global.System.Drawing.Point(290, 12)
        Me.InvoiceDatePicker.Name = "InvoiceDatePicker"
        Me.InvoiceDatePicker.Size = New Global.System.Drawing.Size(121, 20)
        Me.InvoiceDatePicker.TabIndex = 2
        '
        'DateCaptionLabel
        '
        Me.DateCaptionLabel.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.DateCaptionLabel.AutoSize = True
        Me.DateCaptionLabel.Location = New Global.System.Drawing.Point(417, 8)
        Me.DateCaptionLabel.Name = "DateCaptionLabel"
        Me.DateCaptionLabel.Size = New Global.System.Drawing.Size(74, 28)
        Me.DateCaptionLabel.TabIndex = 4
        Me.DateCaptionLabel.Text = ""
        Me.DateCaptionLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'SalesRepNameCombo
        '
        Me.SalesRepNameCombo.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.SalesRepNameCombo.FormattingEnabled = True
        Me.SalesRepNameCombo.Location = New Global.System.Drawing.Point(497, 11)
        Me.SalesRepNameCombo.Name = "SalesRepNameCombo"
        Me.SalesRepNameCombo.Size = New Global.System.Drawing.Size(121, 21)
        Me.SalesRepNameCombo.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New Global.System.Drawing.Point(624, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New Global.System.Drawing.Size(74, 28)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = ""
        Me.Label5.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipViaCombo
        '
        Me.ShipViaCombo.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ShipViaCombo.FormattingEnabled = True
        Me.ShipViaCombo.Location = New Global.System.Drawing.Point(704, 11)
        Me.ShipViaCombo.Name = "ShipViaCombo"
        Me.ShipViaCombo.Size = New Global.System.Drawing.Size(121, 21)
        Me.ShipViaCombo.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New Global.System.Drawing.Point(3, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New Global.System.Drawing.Size(74, 28)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = ""
        Me.Label8.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderIdTextBox
        '
        Me.OrderIdTextBox.Anchor = CType((((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left) _
            Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.OrderIdTextBox.Location = New Global.System.Drawing.Point(83, 36)
        Me.OrderIdTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.OrderIdTextBox.Name = "OrderIdTextBox"
        Me.OrderIdTextBox.Size = New Global.System.Drawing.Size(121, 28)
        Me.OrderIdTextBox.TabIndex = 5
        '
        'IdCaptionLabel
        '
        Me.IdCaptionLabel.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.IdCaptionLabel.AutoSize = True
        Me.IdCaptionLabel.Location = New Global.System.Drawing.Point(210, 36)
        Me.IdCaptionLabel.Name = "IdCaptionLabel"
        Me.IdCaptionLabel.Size = New Global.System.Drawing.Size(74, 28)
        Me.IdCaptionLabel.TabIndex = 6
        Me.IdCaptionLabel.Text = ""
        Me.IdCaptionLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentTermCombo
        '
        Me.PaymentTermCombo.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.PaymentTermCombo.FormattingEnabled = True
        Me.PaymentTermCombo.Location = New Global.System.Drawing.Point(290, 39)
        Me.PaymentTermCombo.Margin = New Global.System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PaymentTermCombo.Name = "PaymentTermCombo"
        Me.PaymentTermCombo.Size = New Global.System.Drawing.Size(121, 21)
        Me.PaymentTermCombo.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New Global.System.Drawing.Point(417, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New Global.System.Drawing.Size(74, 28)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = ""
        Me.Label7.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'DueDateTextBox
        '
        Me.DueDateTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.DueDateTextBox.Location = New Global.System.Drawing.Point(497, 40)
        Me.DueDateTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DueDateTextBox.Name = "DueDateTextBox"
        Me.DueDateTextBox.Size = New Global.System.Drawing.Size(121, 20)
        Me.DueDateTextBox.TabIndex = 8
        '
        'NotesCaptionLabel
        '
        Me.NotesCaptionLabel.Anchor = CType(((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left), Global.System.Windows.Forms.AnchorStyles)
        Me.NotesCaptionLabel.AutoSize = True
        Me.NotesCaptionLabel.Location = New Global.System.Drawing.Point(624, 36)
        Me.NotesCaptionLabel.Name = "NotesCaptionLabel"
        Me.NotesCaptionLabel.Size = New Global.System.Drawing.Size(74, 28)
        Me.NotesCaptionLabel.TabIndex = 9
        Me.NotesCaptionLabel.Text = ""
        Me.NotesCaptionLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipDatePicker
        '
        Me.ShipDatePicker.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ShipDatePicker.Location = New Global.System.Drawing.Point(704, 40)
        Me.ShipDatePicker.Name = "ShipDatePicker"
        Me.ShipDatePicker.ShowCheckBox = True
        Me.ShipDatePicker.Size = New Global.System.Drawing.Size(121, 20)
        Me.ShipDatePicker.TabIndex = 11
        '
        'CalculatedGroup
        '
        Me.CalculatedGroup.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CalculatedGroup.Controls.Add(Me.StatusLabel)
        Me.CalculatedGroup.Controls.Add(Me.EmailBalanceLabel)
        Me.CalculatedGroup.Controls.Add(Me.EmailErrorLabel)
        Me.CalculatedGroup.Controls.Add(Me.EmailDateLabel)
        Me.CalculatedGroup.Controls.Add(Me.ItemsCountLabel)
        Me.CalculatedGroup.Controls.Add(Me.ItemsHeadingLabel)
        Me.CalculatedGroup.Controls.Add(Me.StatusTwoLabel)
        Me.CalculatedGroup.Controls.Add(Me.TotalLabel)
        Me.CalculatedGroup.Controls.Add(Me.Tax2Label)
        Me.CalculatedGroup.Controls.Add(Me.StatusTwoCombo)
        Me.CalculatedGroup.Controls.Add(Me.Tax2NameLabel)
        Me.CalculatedGroup.Controls.Add(Me.Tax1Label)
        Me.CalculatedGroup.Controls.Add(Me.Tax1NameLabel)
        Me.CalculatedGroup.Controls.Add(Me.ItemsTotalLabel)
        Me.CalculatedGroup.Controls.Add(Me.Label9)
        Me.CalculatedGroup.Controls.Add(Me.BalanceDueLabel)
        Me.CalculatedGroup.Controls.Add(Me.PaymentsLabel)
        Me.CalculatedGroup.Controls.Add(Me.ShippingCostLabel)
        Me.CalculatedGroup.Controls.Add(Me.SubTotalLabel)
        Me.CalculatedGroup.Controls.Add(Me.Label14)
        Me.CalculatedGroup.Controls.Add(Me.Label13)
        Me.CalculatedGroup.Controls.Add(Me.Label12)
        Me.CalculatedGroup.Controls.Add(Me.Label11)
        Me.CalculatedGroup.Controls.Add(Me.Label10)
        Me.CalculatedGroup.Location = New Global.System.Drawing.Point(583, 66)
        Me.CalculatedGroup.Name = "CalculatedGroup"
        Me.CalculatedGroup.Size = New Global.System.Drawing.Size(274, 165)
        Me.CalculatedGroup.TabIndex = 2
        Me.CalculatedGroup.TabStop = False
        Me.CalculatedGroup.Text = ""
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New Global.System.Drawing.Font("", 9.0!, Global.System.Drawing.FontStyle.Bold, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New Global.System.Drawing.Point(100, 128)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New Global.System.Drawing.Size(80, 16)
        Me.StatusLabel.TabIndex = 20
        Me.StatusLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'EmailBalanceLabel
        '
        Me.EmailBalanceLabel.Location = New Global.System.Drawing.Point(186, 144)
        Me.EmailBalanceLabel.Name = "EmailBalanceLabel"
        Me.EmailBalanceLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.EmailBalanceLabel.TabIndex = 23
        Me.EmailBalanceLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'EmailErrorLabel
        '
        Me.EmailErrorLabel.Location = New Global.System.Drawing.Point(186, 128)
        Me.EmailErrorLabel.Name = "EmailErrorLabel"
        Me.EmailErrorLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.EmailErrorLabel.TabIndex = 22
        Me.EmailErrorLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'EmailDateLabel
        '
        Me.EmailDateLabel.Location = New Global.System.Drawing.Point(186, 112)
        Me.EmailDateLabel.Name = "EmailDateLabel"
        Me.EmailDateLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.EmailDateLabel.TabIndex = 21
        Me.EmailDateLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'ItemsCountLabel
        '
        Me.ItemsCountLabel.AutoSize = True
        Me.ItemsCountLabel.Location = New Global.System.Drawing.Point(186, 32)
        Me.ItemsCountLabel.Name = "ItemsCountLabel"
        Me.ItemsCountLabel.Size = New Global.System.Drawing.Size(49, 13)
        Me.ItemsCountLabel.TabIndex = 17
        Me.ItemsCountLabel.Text = ""
        '
        'ItemsHeadingLabel
        '
        Me.ItemsHeadingLabel.AutoSize = True
        Me.ItemsHeadingLabel.Location = New Global.System.Drawing.Point(186, 16)
        Me.ItemsHeadingLabel.Name = "ItemsHeadingLabel"
        Me.ItemsHeadingLabel.Size = New Global.System.Drawing.Size(49, 13)
        Me.ItemsHeadingLabel.TabIndex = 16
        Me.ItemsHeadingLabel.Text = ""
        '
        'StatusTwoLabel
        '
        Me.StatusTwoLabel.AutoSize = True
        Me.StatusTwoLabel.Location = New Global.System.Drawing.Point(186, 64)
        Me.StatusTwoLabel.Name = "StatusTwoLabel"
        Me.StatusTwoLabel.Size = New Global.System.Drawing.Size(49, 13)
        Me.StatusTwoLabel.TabIndex = 19
        Me.StatusTwoLabel.Text = ""
        '
        'TotalLabel
        '
        Me.TotalLabel.Location = New Global.System.Drawing.Point(100, 80)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.TotalLabel.TabIndex = 11
        Me.TotalLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'Tax2Label
        '
        Me.Tax2Label.Location = New Global.System.Drawing.Point(100, 48)
        Me.Tax2Label.Name = "Tax2Label"
        Me.Tax2Label.Size = New Global.System.Drawing.Size(80, 13)
        Me.Tax2Label.TabIndex = 9
        Me.Tax2Label.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'StatusTwoCombo
        '
        Me.StatusTwoCombo.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusTwoCombo.FormattingEnabled = True
        Me.StatusTwoCombo.Location = New Global.System.Drawing.Point(186, 80)
        Me.StatusTwoCombo.Name = "StatusTwoCombo"
        Me.StatusTwoCombo.Size = New Global.System.Drawing.Size(80, 21)
        Me.StatusTwoCombo.TabIndex = 0
        '
        'Tax2NameLabel
        '
        Me.Tax2NameLabel.AutoSize = True
        Me.Tax2NameLabel.Location = New Global.System.Drawing.Point(60, 48)
        Me.Tax2NameLabel.Name = "Tax2NameLabel"
        Me.Tax2NameLabel.Size = New Global.System.Drawing.Size(35, 13)
        Me.Tax2NameLabel.TabIndex = 15
        Me.Tax2NameLabel.Text = ""
        '
        'Tax1Label
        '
        Me.Tax1Label.Location = New Global.System.Drawing.Point(100, 64)
        Me.Tax1Label.Name = "Tax1Label"
        Me.Tax1Label.Size = New Global.System.Drawing.Size(80, 13)
        Me.Tax1Label.TabIndex = 10
        Me.Tax1Label.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'Tax1NameLabel
        '
        Me.Tax1NameLabel.AutoSize = True
        Me.Tax1NameLabel.Location = New Global.System.Drawing.Point(60, 64)
        Me.Tax1NameLabel.Name = "Tax1NameLabel"
        Me.Tax1NameLabel.Size = New Global.System.Drawing.Size(35, 13)
        Me.Tax1NameLabel.TabIndex = 14
        Me.Tax1NameLabel.Text = ""
        '
        'ItemsTotalLabel
        '
        Me.ItemsTotalLabel.AutoSize = True
        Me.ItemsTotalLabel.Location = New Global.System.Drawing.Point(186, 48)
        Me.ItemsTotalLabel.Name = "ItemsTotalLabel"
        Me.ItemsTotalLabel.Size = New Global.System.Drawing.Size(49, 13)
        Me.ItemsTotalLabel.TabIndex = 18
        Me.ItemsTotalLabel.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New Global.System.Drawing.Point(6, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = ""
        '
        'BalanceDueLabel
        '
        Me.BalanceDueLabel.Location = New Global.System.Drawing.Point(100, 96)
        Me.BalanceDueLabel.Name = "BalanceDueLabel"
        Me.BalanceDueLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.BalanceDueLabel.TabIndex = 12
        Me.BalanceDueLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'PaymentsLabel
        '
        Me.PaymentsLabel.Location = New Global.System.Drawing.Point(100, 112)
        Me.PaymentsLabel.Name = "PaymentsLabel"
        Me.PaymentsLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.PaymentsLabel.TabIndex = 13
        Me.PaymentsLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'ShippingCostLabel
        '
        Me.ShippingCostLabel.Location = New Global.System.Drawing.Point(100, 32)
        Me.ShippingCostLabel.Name = "ShippingCostLabel"
        Me.ShippingCostLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.ShippingCostLabel.TabIndex = 8
        Me.ShippingCostLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'SubTotalLabel
        '
        Me.SubTotalLabel.Location = New Global.System.Drawing.Point(100, 16)
        Me.SubTotalLabel.Name = "SubTotalLabel"
        Me.SubTotalLabel.Size = New Global.System.Drawing.Size(80, 13)
        Me.SubTotalLabel.TabIndex = 7
        Me.SubTotalLabel.TextAlign = Global.System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New Global.System.Drawing.Point(6, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New Global.System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New Global.System.Drawing.Point(6, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New Global.System.Drawing.Point(6, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New Global.System.Drawing.Point(6, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New Global.System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = ""
        '
        'CustomerShipToTabs
        '
        Me.CustomerShipToTabs.Anchor = CType((((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Bottom) _
            Or Global.System.Windows.Forms.AnchorStyles.Left) _
            Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerShipToTabs.Controls.Add(Me.CustomerTab)
        Me.CustomerShipToTabs.Controls.Add(Me.ShipToTab)
        Me.CustomerShipToTabs.Location = New Global.System.Drawing.Point(7, 66)
        Me.CustomerShipToTabs.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerShipToTabs.Name = "CustomerShipToTabs"
        Me.CustomerShipToTabs.SelectedIndex = 0
        Me.CustomerShipToTabs.Size = New Global.System.Drawing.Size(570, 165)
        Me.CustomerShipToTabs.TabIndex = 0
        '
        'CustomerTab
        '
        Me.CustomerTab.Controls.Add(Me.CustomerLayoutPanel)
        Me.CustomerTab.Location = New Global.System.Drawing.Point(4, 22)
        Me.CustomerTab.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerTab.Name = "CustomerTab"
        Me.CustomerTab.Padding = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerTab.Size = New Global.System.Drawing.Size(562, 139)
        Me.CustomerTab.TabIndex = 0
        Me.CustomerTab.Text = ""
        Me.CustomerTab.UseVisualStyleBackColor = True
        '
        'CustomerLayoutPanel
        '
        Me.CustomerLayoutPanel.ColumnCount = 4
        Me.CustomerLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.CustomerLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CustomerLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.CustomerLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerIdTextBox, 1, 0)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerNameTextBox, 1, 1)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerCountryTextBox, 3, 6)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerNameLabel, 0, 0)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerEmailLabel, 0, 2)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerZipTextBox, 1, 5)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerZipLabel, 0, 1)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerCityStateTextBox, 1, 4)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerCityLabel, 2, 5)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerEmailTextBox, 3, 5)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerAddressTextBox, 1, 2)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerAddressLabel, 0, 4)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerIdLabel, 2, 6)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerCountryLabel, 0, 5)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerStateLabel, 0, 6)
        Me.CustomerLayoutPanel.Controls.Add(Me.CustomerPhoneTextBox, 1, 6)
        Me.CustomerLayoutPanel.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.CustomerLayoutPanel.Location = New Global.System.Drawing.Point(3, 2)
        Me.CustomerLayoutPanel.Name = "CustomerLayoutPanel"
        Me.CustomerLayoutPanel.RowCount = 7
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.CustomerLayoutPanel.Size = New Global.System.Drawing.Size(556, 135)
        Me.CustomerLayoutPanel.TabIndex = 8
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.Location = New Global.System.Drawing.Point(3, 0)
        Me.CustomerNameLabel.Name = "CustomerNameLabel"
        Me.CustomerNameLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerNameLabel.TabIndex = 0
        Me.CustomerNameLabel.Text = ""
        Me.CustomerNameLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerIdTextBox
        '
        Me.CustomerIdTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerLayoutPanel.SetColumnSpan(Me.CustomerIdTextBox, 3)
        Me.CustomerIdTextBox.Location = New Global.System.Drawing.Point(83, 3)
        Me.CustomerIdTextBox.Name = "CustomerIdTextBox"
        Me.CustomerIdTextBox.Size = New Global.System.Drawing.Size(470, 20)
        Me.CustomerIdTextBox.TabIndex = 0
        '
        'CustomerZipLabel
        '
        Me.CustomerZipLabel.AutoSize = True
        Me.CustomerZipLabel.Location = New Global.System.Drawing.Point(3, 19)
        Me.CustomerZipLabel.Name = "CustomerZipLabel"
        Me.CustomerZipLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerZipLabel.TabIndex = 2
        Me.CustomerZipLabel.Text = ""
        Me.CustomerZipLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNameTextBox
        '
        Me.CustomerNameTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerLayoutPanel.SetColumnSpan(Me.CustomerNameTextBox, 3)
        Me.CustomerNameTextBox.Location = New Global.System.Drawing.Point(83, 21)
        Me.CustomerNameTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerNameTextBox.Name = "CustomerNameTextBox"
        Me.CustomerNameTextBox.Size = New Global.System.Drawing.Size(470, 20)
        Me.CustomerNameTextBox.TabIndex = 1
        '
        'CustomerEmailLabel
        '
        Me.CustomerEmailLabel.AutoSize = True
        Me.CustomerEmailLabel.Location = New Global.System.Drawing.Point(3, 38)
        Me.CustomerEmailLabel.Name = "CustomerEmailLabel"
        Me.CustomerEmailLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerEmailLabel.TabIndex = 4
        Me.CustomerEmailLabel.Text = ""
        Me.CustomerEmailLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerAddressTextBox
        '
        Me.CustomerAddressTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerLayoutPanel.SetColumnSpan(Me.CustomerAddressTextBox, 3)
        Me.CustomerAddressTextBox.Location = New Global.System.Drawing.Point(83, 40)
        Me.CustomerAddressTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerAddressTextBox.Multiline = True
        Me.CustomerAddressTextBox.Name = "CustomerAddressTextBox"
        Me.CustomerLayoutPanel.SetRowSpan(Me.CustomerAddressTextBox, 2)
        Me.CustomerAddressTextBox.Size = New Global.System.Drawing.Size(470, 34)
        Me.CustomerAddressTextBox.TabIndex = 2
        '
        'CustomerAddressLabel
        '
        Me.CustomerAddressLabel.AutoSize = True
        Me.CustomerAddressLabel.Location = New Global.System.Drawing.Point(3, 76)
        Me.CustomerAddressLabel.Name = "CustomerAddressLabel"
        Me.CustomerAddressLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerAddressLabel.TabIndex = 6
        Me.CustomerAddressLabel.Text = ""
        Me.CustomerAddressLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerCityStateTextBox
        '
        Me.CustomerCityStateTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerLayoutPanel.SetColumnSpan(Me.CustomerCityStateTextBox, 3)
        Me.CustomerCityStateTextBox.Location = New Global.System.Drawing.Point(83, 78)
        Me.CustomerCityStateTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerCityStateTextBox.Name = "CustomerCityStateTextBox"
        Me.CustomerCityStateTextBox.Size = New Global.System.Drawing.Size(470, 20)
        Me.CustomerCityStateTextBox.TabIndex = 3
        '
        'CustomerCountryLabel
        '
        Me.CustomerCountryLabel.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.CustomerCountryLabel.AutoSize = True
        Me.CustomerCountryLabel.Location = New Global.System.Drawing.Point(3, 95)
        Me.CustomerCountryLabel.Name = "CustomerCountryLabel"
        Me.CustomerCountryLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerCountryLabel.TabIndex = 8
        Me.CustomerCountryLabel.Text = ""
        Me.CustomerCountryLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerZipTextBox
        '
        Me.CustomerZipTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerZipTextBox.Location = New Global.System.Drawing.Point(83, 97)
        Me.CustomerZipTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerZipTextBox.Name = "CustomerZipTextBox"
        Me.CustomerZipTextBox.Size = New Global.System.Drawing.Size(150, 21)
        Me.CustomerZipTextBox.TabIndex = 4
        '
        'CustomerCityLabel
        '
        Me.CustomerCityLabel.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.CustomerCityLabel.AutoSize = True
        Me.CustomerCityLabel.Location = New Global.System.Drawing.Point(239, 95)
        Me.CustomerCityLabel.Name = "CustomerCityLabel"
        Me.CustomerCityLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerCityLabel.TabIndex = 5
        Me.CustomerCityLabel.Text = ""
        Me.CustomerCityLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerEmailTextBox
        '
        Me.CustomerEmailTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerEmailTextBox.Location = New Global.System.Drawing.Point(319, 97)
        Me.CustomerEmailTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerEmailTextBox.Name = "CustomerEmailTextBox"
        Me.CustomerEmailTextBox.Size = New Global.System.Drawing.Size(150, 20)
        Me.CustomerEmailTextBox.TabIndex = 6
        '
        'CustomerStateLabel
        '
        Me.CustomerStateLabel.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.CustomerStateLabel.AutoSize = True
        Me.CustomerStateLabel.Location = New Global.System.Drawing.Point(3, 114)
        Me.CustomerStateLabel.Name = "CustomerStateLabel"
        Me.CustomerStateLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerStateLabel.TabIndex = 9
        Me.CustomerStateLabel.Text = ""
        Me.CustomerStateLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerPhoneTextBox
        '
        Me.CustomerPhoneTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerPhoneTextBox.Location = New Global.System.Drawing.Point(83, 116)
        Me.CustomerPhoneTextBox.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerPhoneTextBox.Name = "CustomerPhoneTextBox"
        Me.CustomerPhoneTextBox.Size = New Global.System.Drawing.Size(150, 20)
        Me.CustomerPhoneTextBox.TabIndex = 7
        '
        'CustomerIdLabel
        '
        Me.CustomerIdLabel.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.CustomerIdLabel.AutoSize = True
        Me.CustomerIdLabel.Location = New Global.System.Drawing.Point(239, 114)
        Me.CustomerIdLabel.Name = "CustomerIdLabel"
        Me.CustomerIdLabel.Size = New Global.System.Drawing.Size(74, 13)
        Me.CustomerIdLabel.TabIndex = 8
        Me.CustomerIdLabel.Text = ""
        Me.CustomerIdLabel.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerCountryTextBox
        '
        Me.CustomerCountryTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.CustomerCountryTextBox.Location = New Global.System.Drawing.Point(319, 116)
        Me.CustomerCountryTextBox.Name = "CustomerCountryTextBox"
        Me.CustomerCountryTextBox.Size = New Global.System.Drawing.Size(150, 20)
        Me.CustomerCountryTextBox.TabIndex = 10
        '
        'ShipToTab
        '
        Me.ShipToTab.Controls.Add(Me.ItemsLayoutPanel)
        Me.ShipToTab.Controls.Add(Me.SelectShipAddressButton)
        Me.ShipToTab.Location = New Global.System.Drawing.Point(4, 22)
        Me.ShipToTab.Margin = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShipToTab.Name = "ShipToTab"
        Me.ShipToTab.Padding = New Global.System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShipToTab.Size = New Global.System.Drawing.Size(562, 139)
        Me.ShipToTab.TabIndex = 1
        Me.ShipToTab.Text = ""
        Me.ShipToTab.UseVisualStyleBackColor = True
        '
        'ItemsLayoutPanel
        '
        Me.ItemsLayoutPanel.ColumnCount = 4
        Me.ItemsLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ItemsLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ItemsLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ItemsLayoutPanel.ColumnStyles.Add(New Global.System.Windows.Forms.ColumnStyle(Global.System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ItemsLayoutPanel.Controls.Add(Me.Label15, 0, 2)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipNameTextBox, 1, 1)
        Me.ItemsLayoutPanel.Controls.Add(Me.Label17, 0, 6)
        Me.ItemsLayoutPanel.Controls.Add(Me.Label20, 2, 6)
        Me.ItemsLayoutPanel.Controls.Add(Me.Label19, 0, 5)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipAddressTextBox, 1, 2)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipCityStateTextBox, 1, 4)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipZipTextBox, 1, 5)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipCountryTextBox, 3, 6)
        Me.ItemsLayoutPanel.Controls.Add(Me.Label27, 0, 1)
        Me.ItemsLayoutPanel.Controls.Add(Me.Label18, 0, 4)
        Me.ItemsLayoutPanel.Controls.Add(Me.ShipContactTextBox, 1, 6)
        Me.ItemsLayoutPanel.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.ItemsLayoutPanel.Location = New Global.System.Drawing.Point(3, 2)
        Me.ItemsLayoutPanel.Name = "ItemsLayoutPanel"
        Me.ItemsLayoutPanel.RowCount = 7
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.ItemsLayoutPanel.RowStyles.Add(New Global.System.Windows.Forms.RowStyle(Global.System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ItemsLayoutPanel.Size = New Global.System.Drawing.Size(13, 135)
        Me.ItemsLayoutPanel.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label27.AutoSize = True
        Me.Label27.Location = New Global.System.Drawing.Point(3, 19)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = ""
        Me.Label27.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipNameTextBox
        '
        Me.ShipNameTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ItemsLayoutPanel.SetColumnSpan(Me.ShipNameTextBox, 3)
        Me.ShipNameTextBox.Location = New Global.System.Drawing.Point(83, 21)
        Me.ShipNameTextBox.Name = "ShipNameTextBox"
        Me.ShipNameTextBox.Size = New Global.System.Drawing.Size(1, 20)
        Me.ShipNameTextBox.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.Location = New Global.System.Drawing.Point(3, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = ""
        Me.Label15.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipAddressTextBox
        '
        Me.ShipAddressTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ItemsLayoutPanel.SetColumnSpan(Me.ShipAddressTextBox, 3)
        Me.ShipAddressTextBox.Location = New Global.System.Drawing.Point(83, 40)
        Me.ShipAddressTextBox.Multiline = True
        Me.ShipAddressTextBox.Name = "ShipAddressTextBox"
        Me.ItemsLayoutPanel.SetRowSpan(Me.ShipAddressTextBox, 2)
        Me.ShipAddressTextBox.Size = New Global.System.Drawing.Size(1, 34)
        Me.ShipAddressTextBox.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Location = New Global.System.Drawing.Point(3, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = ""
        Me.Label18.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipCityStateTextBox
        '
        Me.ShipCityStateTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ItemsLayoutPanel.SetColumnSpan(Me.ShipCityStateTextBox, 3)
        Me.ShipCityStateTextBox.Location = New Global.System.Drawing.Point(83, 78)
        Me.ShipCityStateTextBox.Name = "ShipCityStateTextBox"
        Me.ShipCityStateTextBox.Size = New Global.System.Drawing.Size(1, 20)
        Me.ShipCityStateTextBox.TabIndex = 5
        '
        'Label19
        '
        Me.Label19.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label19.AutoSize = True
        Me.Label19.Location = New Global.System.Drawing.Point(3, 95)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = ""
        Me.Label19.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipZipTextBox
        '
        Me.ShipZipTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ItemsLayoutPanel.SetColumnSpan(Me.ShipZipTextBox, 3)
        Me.ShipZipTextBox.Location = New Global.System.Drawing.Point(83, 97)
        Me.ShipZipTextBox.Name = "ShipZipTextBox"
        Me.ShipZipTextBox.Size = New Global.System.Drawing.Size(1, 20)
        Me.ShipZipTextBox.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.Location = New Global.System.Drawing.Point(3, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = ""
        Me.Label17.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipContactTextBox
        '
        Me.ShipContactTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ShipContactTextBox.Location = New Global.System.Drawing.Point(83, 116)
        Me.ShipContactTextBox.Name = "ShipContactTextBox"
        Me.ShipContactTextBox.Size = New Global.System.Drawing.Size(1, 20)
        Me.ShipContactTextBox.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.Anchor = Global.System.Windows.Forms.AnchorStyles.Left
        Me.Label20.AutoSize = True
        Me.Label20.Location = New Global.System.Drawing.Point(89, 114)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New Global.System.Drawing.Size(74, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = ""
        Me.Label20.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShipCountryTextBox
        '
        Me.ShipCountryTextBox.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.ShipCountryTextBox.Location = New Global.System.Drawing.Point(169, 116)
        Me.ShipCountryTextBox.Name = "ShipCountryTextBox"
        Me.ShipCountryTextBox.Size = New Global.System.Drawing.Size(1, 20)
        Me.ShipCountryTextBox.TabIndex = 11
        '
        'SelectShipAddressButton
        '
        Me.SelectShipAddressButton.Anchor = CType((Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Right), Global.System.Windows.Forms.AnchorStyles)
        Me.SelectShipAddressButton.Location = New Global.System.Drawing.Point(456, 6)
        Me.SelectShipAddressButton.Name = "SelectShipAddressButton"
        Me.SelectShipAddressButton.Size = New Global.System.Drawing.Size(100, 23)
        Me.SelectShipAddressButton.TabIndex = 0
        Me.SelectShipAddressButton.Text = ""
        Me.SelectShipAddressButton.UseVisualStyleBackColor = True
        '
        'NotesTabPage
        '
        Me.NotesTabPage.Controls.Add(Me.NotesTextBox)
        Me.NotesTabPage.Location = New Global.System.Drawing.Point(4, 22)
        Me.NotesTabPage.Name = "NotesTabPage"
        Me.NotesTabPage.Size = New Global.System.Drawing.Size(866, 480)
        Me.NotesTabPage.TabIndex = 2
        Me.NotesTabPage.Text = ""
        Me.NotesTabPage.UseVisualStyleBackColor = True
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.NotesTextBox.Location = New Global.System.Drawing.Point(0, 0)
        Me.NotesTextBox.MaxLength = 4000
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Size = New Global.System.Drawing.Size(866, 480)
        Me.NotesTextBox.TabIndex = 0
        '
        'InvoiceEditForm
        '
        Me.AutoScaleDimensions = New Global.System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New Global.System.Drawing.Size(884, 561)
        Me.Icon = CType(resources.GetObject("$this.Icon"), Global.System.Drawing.Icon)
        Me.Margin = New Global.System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "InvoiceEditForm"
        Me.SizeGripStyle = Global.System.Windows.Forms.SizeGripStyle.Show
        Me.Text = ""
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.ItemsSplitContainer.Panel1.ResumeLayout(False)
        Me.ItemsSplitContainer.Panel2.ResumeLayout(False)
        Me.ItemsSplitContainer.Panel2.PerformLayout()
        CType(Me.ItemsSplitContainer, Global.System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemsSplitContainer.ResumeLayout(False)
        Me.ItemsPaymentsTabs.ResumeLayout(False)
        Me.ItemsTab.ResumeLayout(False)
        CType(Me.InvoiceBodyGrid, Global.System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyCommandsPanel.ResumeLayout(False)
        Me.PaymentsTab.ResumeLayout(False)
        CType(Me.PaymentGrid, Global.System.ComponentModel.ISupportInitialize).EndInit()
        Me.PaymentCommandsPanel.ResumeLayout(False)
        CType(Me.CustomFieldGrid, Global.System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.MainLayoutPanel.PerformLayout()
        Me.CalculatedGroup.ResumeLayout(False)
        Me.CalculatedGroup.PerformLayout()
        Me.CustomerShipToTabs.ResumeLayout(False)
        Me.CustomerTab.ResumeLayout(False)
        Me.CustomerLayoutPanel.ResumeLayout(False)
        Me.CustomerLayoutPanel.PerformLayout()
        Me.ShipToTab.ResumeLayout(False)
        Me.ItemsLayoutPanel.ResumeLayout(False)
        Me.ItemsLayoutPanel.PerformLayout()
        Me.NotesTabPage.ResumeLayout(False)
        Me.NotesTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
