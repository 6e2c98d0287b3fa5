Partial Class OptionsForm
    Inherits MainForm2

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.ImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.TemplateTab = New System.Windows.Forms.TabPage()
        Me.TemplateApplyButton = New System.Windows.Forms.Button()
        Me.SavingGroup = New System.Windows.Forms.GroupBox()
        Me.ApplyCurrencyFormatCheckBox = New System.Windows.Forms.CheckBox()
        Me.IncludeTimeWithDateCheckBox = New System.Windows.Forms.CheckBox()
        Me.DefaultQuantityCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClearWorksheetCheck = New System.Windows.Forms.CheckBox()
        Me.DisallowNegativeStockCheck = New System.Windows.Forms.CheckBox()
        Me.ZipInSeparateCellCheck = New System.Windows.Forms.CheckBox()
        Me.PromptPaymentCheck = New System.Windows.Forms.CheckBox()
        Me.UpdateCustomerCheck = New System.Windows.Forms.CheckBox()
        Me.InvoiceGroup = New System.Windows.Forms.GroupBox()
        Me.ClosingOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.ClosingPromptRadio = New System.Windows.Forms.RadioButton()
        Me.ClosingSaveRadio = New System.Windows.Forms.RadioButton()
        Me.ClosingDiscardRadio = New System.Windows.Forms.RadioButton()
        Me.ProtectionOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.TemplatePasswordBox = New System.Windows.Forms.MaskedTextBox()
        Me.ProtectionWarningRadio = New System.Windows.Forms.RadioButton()
        Me.TemplateSectionLabel = New System.Windows.Forms.Label()
        Me.ProtectionIgnoreRadio = New System.Windows.Forms.RadioButton()
        Me.ProtectionAutoRadio = New System.Windows.Forms.RadioButton()
        Me.TaxTab = New System.Windows.Forms.TabPage()
        Me.TemplateFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CopiesCaption = New System.Windows.Forms.Label()
        Me.TaxTypeGroup = New System.Windows.Forms.GroupBox()
        Me.TaxTypeTwoOption = New System.Windows.Forms.RadioButton()
        Me.TaxTypeOneOption = New System.Windows.Forms.RadioButton()
        Me.TaxTypeZeroOption = New System.Windows.Forms.RadioButton()
        Me.TemplatePanel = New System.Windows.Forms.Panel()
        Me.TaxName1Label = New System.Windows.Forms.Label()
        Me.TaxName2Label = New System.Windows.Forms.Label()
        Me.TaxName1Text = New System.Windows.Forms.TextBox()
        Me.TaxRate2Text = New System.Windows.Forms.TextBox()
        Me.TaxName2Text = New System.Windows.Forms.TextBox()
        Me.TaxRate1Label = New System.Windows.Forms.Label()
        Me.TaxRate2Label = New System.Windows.Forms.Label()
        Me.TaxRate1Text = New System.Windows.Forms.TextBox()
        Me.TaxIncludingShippingCheck = New System.Windows.Forms.CheckBox()
        Me.Tax2AppliedTo1Check = New System.Windows.Forms.CheckBox()
        Me.TaxRateCanBeZeroCheck = New System.Windows.Forms.CheckBox()
        Me.TemplateNoteLabel = New System.Windows.Forms.Label()
        Me.RibbonSectionLabel = New System.Windows.Forms.Label()
        Me.TaxApplyButton = New System.Windows.Forms.Button()
        Me.MiscTab = New System.Windows.Forms.TabPage()
        Me.DefaultSalesRepLabel = New System.Windows.Forms.Label()
        Me.DefaultCustomerCategoryCombo = New System.Windows.Forms.ComboBox()
        Me.DefaultShipOptionLabel = New System.Windows.Forms.Label()
        Me.DefaultProductCategoryLabel = New System.Windows.Forms.Label()
        Me.DefaultSalesRepCombo = New System.Windows.Forms.ComboBox()
        Me.DefaultProductCategoryCombo = New System.Windows.Forms.ComboBox()
        Me.DefaultCustomerCategoryLabel = New System.Windows.Forms.Label()
        Me.DefaultShipOptionCombo = New System.Windows.Forms.ComboBox()
        Me.DefaultPaymentTypeCombo = New System.Windows.Forms.ComboBox()
        Me.MiscNoteLabel = New System.Windows.Forms.Label()
        Me.PrintOptionsPanel = New System.Windows.Forms.Panel()
        Me.DefaultPaymentLabel = New System.Windows.Forms.Label()
        Me.MiscApplyButton = New System.Windows.Forms.Button()
        Me.MiscEditSalesRepButton = New System.Windows.Forms.Button()
        Me.MiscEditProductCategoryButton = New System.Windows.Forms.Button()
        Me.MiscEditCustomerCategoryButton = New System.Windows.Forms.Button()
        Me.MiscEditShipOptionButton = New System.Windows.Forms.Button()
        Me.EditPaymentTypeButton = New System.Windows.Forms.Button()
        Me.DatabaseTab = New System.Windows.Forms.TabPage()
        Me.ServerSettingsPanel = New System.Windows.Forms.Panel()
        Me.DbSqlServerLabel16 = New System.Windows.Forms.Label()
        Me.DatabaseConnectionTabs = New System.Windows.Forms.TabControl()
        Me.DbAccessTabPage = New System.Windows.Forms.TabPage()
        Me.CompactDatabaseButton = New System.Windows.Forms.Button()
        Me.DatabaseAccessBox = New System.Windows.Forms.TextBox()
        Me.DatabaseSettingsPanel = New System.Windows.Forms.Panel()
        Me.DbSqlServerLabel15 = New System.Windows.Forms.Label()
        Me.DbAccessCreateButton = New System.Windows.Forms.Button()
        Me.DbAccessOpenButton = New System.Windows.Forms.Button()
        Me.BackupSchedulerButton = New System.Windows.Forms.Button()
        Me.PrintCopiesCaption = New System.Windows.Forms.Label()
        Me.DbSqlServerTabPage = New System.Windows.Forms.TabPage()
        Me.LayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.DbSqlLabel8 = New System.Windows.Forms.Label()
        Me.ActiveServerNameBox = New System.Windows.Forms.TextBox()
        Me.DbSqlLabel25 = New System.Windows.Forms.Label()
        Me.ActiveDatabaseNameBox = New System.Windows.Forms.TextBox()
        Me.DbSqlLabel26 = New System.Windows.Forms.Label()
        Me.DbServerNameLabel = New System.Windows.Forms.Label()
        Me.DbServerNamesComboBox = New System.Windows.Forms.ComboBox()
        Me.DbServerSectionLabel = New System.Windows.Forms.Label()
        Me.DbServerAuthenticationCombo = New System.Windows.Forms.ComboBox()
        Me.DatabaseCaption = New System.Windows.Forms.Label()
        Me.ServerLoginNameBox = New System.Windows.Forms.TextBox()
        Me.ServerLoginCaption = New System.Windows.Forms.Label()
        Me.ServerLoginPasswordBox = New System.Windows.Forms.TextBox()
        Me.DbDatabaseNameLabel = New System.Windows.Forms.Label()
        Me.DbDatabaseNameComboBox = New System.Windows.Forms.ComboBox()
        Me.DbServerCreateNewDatabaseCheck = New System.Windows.Forms.CheckBox()
        Me.RememberServerLoginCheckBox = New System.Windows.Forms.CheckBox()
        Me.DbSqlRefreshButton = New System.Windows.Forms.Button()
        Me.DbSqlConnectButton = New System.Windows.Forms.Button()
        Me.CellLookupHeaderLabel = New System.Windows.Forms.Label()
        Me.DatabaseOptionsTabs = New System.Windows.Forms.TabControl()
        Me.DatabaseRulesTab = New System.Windows.Forms.TabPage()
        Me.LayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.IdLabel19 = New System.Windows.Forms.Label()
        Me.IdLabel22 = New System.Windows.Forms.Label()
        Me.IdLabel23 = New System.Windows.Forms.Label()
        Me.IdLabel24 = New System.Windows.Forms.Label()
        Me.SectionLabel46 = New System.Windows.Forms.Label()
        Me.SectionLabel49 = New System.Windows.Forms.Label()
        Me.IdLabel20 = New System.Windows.Forms.Label()
        Me.IdLabel21 = New System.Windows.Forms.Label()
        Me.IdLabel17 = New System.Windows.Forms.Label()
        Me.IdFormatCustomerBox = New System.Windows.Forms.TextBox()
        Me.IdValueCustomerBox = New System.Windows.Forms.TextBox()
        Me.IdDigitsBox = New System.Windows.Forms.TextBox()
        Me.IdFormatProductBox = New System.Windows.Forms.TextBox()
        Me.IdValueProductBox = New System.Windows.Forms.TextBox()
        Me.IdFormatInvoiceBox = New System.Windows.Forms.TextBox()
        Me.IdValueInvoiceBox = New System.Windows.Forms.TextBox()
        Me.IdFormatQuoteBox = New System.Windows.Forms.TextBox()
        Me.IdValueQuoteBox = New System.Windows.Forms.TextBox()
        Me.IdFormatPurchaseOrderBox = New System.Windows.Forms.TextBox()
        Me.IdValuePurchaseOrderBox = New System.Windows.Forms.TextBox()
        Me.IdApplyButton = New System.Windows.Forms.Button()
        Me.DatabaseToolsTab = New System.Windows.Forms.TabPage()
        Me.ArchiveDataButton = New System.Windows.Forms.Button()
        Me.RecalculateDataButton = New System.Windows.Forms.Button()
        Me.ToolsSectionLabel51 = New System.Windows.Forms.Label()
        Me.ToolsSectionLabel50 = New System.Windows.Forms.Label()
        Me.LookupTab = New System.Windows.Forms.TabPage()
        Me.PickerGroupBox9 = New System.Windows.Forms.GroupBox()
        Me.PickerFlowPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ActiveServerCaption = New System.Windows.Forms.Label()
        Me.ActiveDatabaseCaption = New System.Windows.Forms.Label()
        Me.CellLookupInvoiceIdCheck = New System.Windows.Forms.CheckBox()
        Me.CellLookupProductIdCheck = New System.Windows.Forms.CheckBox()
        Me.CellLookupCustomerIdCheck = New System.Windows.Forms.CheckBox()
        Me.CellLookupApplyButton = New System.Windows.Forms.Button()
        Me.PickerGroupBox10 = New System.Windows.Forms.GroupBox()
        Me.PickerFlowPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.SectionLabel53 = New System.Windows.Forms.Label()
        Me.PickerFlowPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.OnSheetPickerShippingAddressCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerBillIdCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerBillingTargetCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerShippingOptionCheck = New System.Windows.Forms.CheckBox()
        Me.PickerFlowPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.OnSheetPickerProductCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerSalesRepCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerPaymentTermCheck = New System.Windows.Forms.CheckBox()
        Me.OnSheetPickerApplyButton = New System.Windows.Forms.Button()
        Me.PrintTab = New System.Windows.Forms.TabPage()
        Me.PrintPrinterComboBox = New System.Windows.Forms.ComboBox()
        Me.DefaultPrinterLabel = New System.Windows.Forms.Label()
        Me.DbSqlServerGroupBox = New System.Windows.Forms.GroupBox()
        Me.PrintAutoPrintCheck = New System.Windows.Forms.CheckBox()
        Me.PrintAutoPrintNewInvoicesCheck = New System.Windows.Forms.CheckBox()
        Me.PrintApplyButton = New System.Windows.Forms.Button()
        Me.PrintShowDialogCheck = New System.Windows.Forms.CheckBox()
        Me.PrintOptionsLabel = New System.Windows.Forms.Label()
        Me.DefaultQuantityPanel = New System.Windows.Forms.Panel()
        Me.PrintSectionLabel = New System.Windows.Forms.Label()
        Me.PrintCopiesBox = New System.Windows.Forms.MaskedTextBox()
        Me.FormsTabPage = New System.Windows.Forms.TabPage()
        Me.SavingOptionsPanel = New System.Windows.Forms.Panel()
        Me.SavingOptionsCaption = New System.Windows.Forms.Label()
        Me.ShowInvoiceRibbonCheck = New System.Windows.Forms.CheckBox()
        Me.ShowOrHideRibbonLabel = New System.Windows.Forms.Label()
        Me.ResetFormPropertiesButton = New System.Windows.Forms.Button()
        Me.EmailTabPage = New System.Windows.Forms.TabPage()
        Me.EmailApplyButton = New System.Windows.Forms.Button()
        Me.EmailHeaderCaption = New System.Windows.Forms.Label()
        Me.SendEmailOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.PickerGroupBox8 = New System.Windows.Forms.GroupBox()
        Me.EmailSubjectCaption = New System.Windows.Forms.Label()
        Me.StatementSubjectLabel = New System.Windows.Forms.Label()
        Me.EmailBccCaption = New System.Windows.Forms.Label()
        Me.EmailBccBox = New System.Windows.Forms.TextBox()
        Me.RequestReceiptCheckBox = New System.Windows.Forms.CheckBox()
        Me.EmailFromBox = New System.Windows.Forms.TextBox()
        Me.SendTestEmailButton = New System.Windows.Forms.Button()
        Me.EmailFormatCombo = New System.Windows.Forms.ComboBox()
        Me.EmailServerGroup = New System.Windows.Forms.GroupBox()
        Me.EmailUserNameBox = New System.Windows.Forms.TextBox()
        Me.EmailPresetComboBox = New System.Windows.Forms.ComboBox()
        Me.EmailPortCaption = New System.Windows.Forms.Label()
        Me.PrintCaption = New System.Windows.Forms.Label()
        Me.EmailPortBox = New System.Windows.Forms.TextBox()
        Me.EmailPasswordBox = New System.Windows.Forms.TextBox()
        Me.EmailServerCaption = New System.Windows.Forms.Label()
        Me.EmailSmtpServerBox = New System.Windows.Forms.TextBox()
        Me.EmailSslCheckBox = New System.Windows.Forms.CheckBox()
        Me.EmailDetailCaption = New System.Windows.Forms.Label()
        Me.EmailAccountCaption = New System.Windows.Forms.Label()
        Me.PickerGroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TemplateTablePanel = New System.Windows.Forms.TableLayoutPanel()
        Me.StatementReportLabel = New System.Windows.Forms.Label()
        Me.StatementSubjectBox = New System.Windows.Forms.TextBox()
        Me.QuoteTemplateButton = New System.Windows.Forms.Button()
        Me.PurchaseOrderTemplateButton = New System.Windows.Forms.Button()
        Me.AgingReportTemplateButton = New System.Windows.Forms.Button()
        Me.StatementTemplateButton = New System.Windows.Forms.Button()
        Me.EmailQuoteSubjectBox = New System.Windows.Forms.TextBox()
        Me.EmailPurchaseOrderSubjectBox = New System.Windows.Forms.TextBox()
        Me.InvoiceTemplateButton = New System.Windows.Forms.Button()
        Me.AgingReportLabel = New System.Windows.Forms.Label()
        Me.QuoteLabel = New System.Windows.Forms.Label()
        Me.PurchaseOrderLabel = New System.Windows.Forms.Label()
        Me.ReportSubjectLabel = New System.Windows.Forms.Label()
        Me.AgingSubjectLabel = New System.Windows.Forms.Label()
        Me.AgingSubjectBox = New System.Windows.Forms.TextBox()
        Me.EmailInvoiceSubjectBox = New System.Windows.Forms.TextBox()
        Me.SectionLabel52 = New System.Windows.Forms.Label()
        Me.SendEmailRadio = New System.Windows.Forms.RadioButton()
        Me.ExtractOnlyOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.ExtractProtectCheckBox = New System.Windows.Forms.CheckBox()
        Me.RemoveInvoiceRowColCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExtractProtectPasswordBox = New System.Windows.Forms.MaskedTextBox()
        Me.ExtractOnlyRadio = New System.Windows.Forms.RadioButton()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.AllowIncompleteLineCheck = New System.Windows.Forms.CheckBox()
        Me.AllowZeroLineTotalCheck = New System.Windows.Forms.CheckBox()
        Me.MainTabControl.SuspendLayout()
        Me.TemplateTab.SuspendLayout()
        Me.SavingGroup.SuspendLayout()
        Me.InvoiceGroup.SuspendLayout()
        Me.ClosingOptionsGroup.SuspendLayout()
        Me.ProtectionOptionsGroup.SuspendLayout()
        Me.TaxTab.SuspendLayout()
        Me.TemplateFlowPanel.SuspendLayout()
        Me.TaxTypeGroup.SuspendLayout()
        Me.TemplatePanel.SuspendLayout()
        Me.MiscTab.SuspendLayout()
        Me.PrintOptionsPanel.SuspendLayout()
        Me.DatabaseTab.SuspendLayout()
        Me.ServerSettingsPanel.SuspendLayout()
        Me.DatabaseConnectionTabs.SuspendLayout()
        Me.DbAccessTabPage.SuspendLayout()
        Me.DatabaseSettingsPanel.SuspendLayout()
        Me.DbSqlServerTabPage.SuspendLayout()
        Me.LayoutPanel1.SuspendLayout()
        Me.DatabaseOptionsTabs.SuspendLayout()
        Me.DatabaseRulesTab.SuspendLayout()
        Me.LayoutPanel2.SuspendLayout()
        Me.DatabaseToolsTab.SuspendLayout()
        Me.LookupTab.SuspendLayout()
        Me.PickerGroupBox9.SuspendLayout()
        Me.PickerFlowPanel1.SuspendLayout()
        Me.PickerGroupBox10.SuspendLayout()
        Me.PickerFlowPanel2.SuspendLayout()
        Me.PickerFlowPanel3.SuspendLayout()
        Me.PickerFlowPanel4.SuspendLayout()
        Me.PrintTab.SuspendLayout()
        Me.DbSqlServerGroupBox.SuspendLayout()
        Me.DefaultQuantityPanel.SuspendLayout()
        Me.FormsTabPage.SuspendLayout()
        Me.SavingOptionsPanel.SuspendLayout()
        Me.EmailTabPage.SuspendLayout()
        Me.SendEmailOptionsGroup.SuspendLayout()
        Me.PickerGroupBox8.SuspendLayout()
        Me.EmailServerGroup.SuspendLayout()
        Me.PickerGroupBox11.SuspendLayout()
        Me.TemplateTablePanel.SuspendLayout()
        Me.ExtractOnlyOptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Magenta
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.TemplateTab)
        Me.MainTabControl.Controls.Add(Me.TaxTab)
        Me.MainTabControl.Controls.Add(Me.MiscTab)
        Me.MainTabControl.Controls.Add(Me.DatabaseTab)
        Me.MainTabControl.Controls.Add(Me.LookupTab)
        Me.MainTabControl.Controls.Add(Me.PrintTab)
        Me.MainTabControl.Controls.Add(Me.FormsTabPage)
        Me.MainTabControl.Controls.Add(Me.EmailTabPage)
        Me.MainTabControl.ImageList = Me.ImageList
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.TabIndex = 1
        '
        'TemplateTab
        '
        Me.TemplateTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TemplateTab.Controls.Add(Me.TemplateApplyButton)
        Me.TemplateTab.Controls.Add(Me.SavingGroup)
        Me.TemplateTab.Controls.Add(Me.InvoiceGroup)
        Me.TemplateTab.ImageIndex = 0
        Me.TemplateTab.Name = "TemplateTab"
        Me.TemplateTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TemplateTab.TabIndex = 0
        Me.TemplateTab.UseVisualStyleBackColor = True
        '
        'TemplateApplyButton
        '
        Me.TemplateApplyButton.Name = "TemplateApplyButton"
        Me.TemplateApplyButton.TabIndex = 2
        Me.TemplateApplyButton.UseVisualStyleBackColor = True
        '
        'SavingGroup
        '
        Me.SavingGroup.Controls.Add(Me.ApplyCurrencyFormatCheckBox)
        Me.SavingGroup.Controls.Add(Me.IncludeTimeWithDateCheckBox)
        Me.SavingGroup.Controls.Add(Me.DefaultQuantityCheckBox)
        Me.SavingGroup.Controls.Add(Me.ClearWorksheetCheck)
        Me.SavingGroup.Controls.Add(Me.DisallowNegativeStockCheck)
        Me.SavingGroup.Controls.Add(Me.ZipInSeparateCellCheck)
        Me.SavingGroup.Controls.Add(Me.PromptPaymentCheck)
        Me.SavingGroup.Controls.Add(Me.UpdateCustomerCheck)
        Me.SavingGroup.Name = "SavingGroup"
        Me.SavingGroup.TabIndex = 1
        Me.SavingGroup.TabStop = False
        '
        'ApplyCurrencyFormatCheckBox
        '
        Me.ApplyCurrencyFormatCheckBox.AutoSize = True
        Me.ApplyCurrencyFormatCheckBox.Name = "ApplyCurrencyFormatCheckBox"
        Me.ApplyCurrencyFormatCheckBox.UseVisualStyleBackColor = True
        '
        'IncludeTimeWithDateCheckBox
        '
        Me.IncludeTimeWithDateCheckBox.AutoSize = True
        Me.IncludeTimeWithDateCheckBox.Name = "IncludeTimeWithDateCheckBox"
        Me.IncludeTimeWithDateCheckBox.TabIndex = 4
        Me.IncludeTimeWithDateCheckBox.UseVisualStyleBackColor = True
        '
        'DefaultQuantityCheckBox
        '
        Me.DefaultQuantityCheckBox.AutoSize = True
        Me.DefaultQuantityCheckBox.Name = "DefaultQuantityCheckBox"
        Me.DefaultQuantityCheckBox.TabIndex = 8
        Me.DefaultQuantityCheckBox.UseVisualStyleBackColor = True
        '
        'ClearWorksheetCheck
        '
        Me.ClearWorksheetCheck.AutoSize = True
        Me.ClearWorksheetCheck.Name = "ClearWorksheetCheck"
        Me.ClearWorksheetCheck.TabIndex = 5
        Me.ClearWorksheetCheck.UseVisualStyleBackColor = True
        '
        'DisallowNegativeStockCheck
        '
        Me.DisallowNegativeStockCheck.AutoSize = True
        Me.DisallowNegativeStockCheck.Name = "DisallowNegativeStockCheck"
        Me.DisallowNegativeStockCheck.TabIndex = 3
        Me.DisallowNegativeStockCheck.UseVisualStyleBackColor = True
        '
        'ZipInSeparateCellCheck
        '
        Me.ZipInSeparateCellCheck.AutoSize = True
        Me.ZipInSeparateCellCheck.Name = "ZipInSeparateCellCheck"
        Me.ZipInSeparateCellCheck.TabIndex = 2
        Me.ZipInSeparateCellCheck.UseVisualStyleBackColor = True
        '
        'PromptPaymentCheck
        '
        Me.PromptPaymentCheck.AutoSize = True
        Me.PromptPaymentCheck.Name = "PromptPaymentCheck"
        Me.PromptPaymentCheck.TabIndex = 0
        Me.PromptPaymentCheck.UseVisualStyleBackColor = True
        '
        'UpdateCustomerCheck
        '
        Me.UpdateCustomerCheck.AutoSize = True
        Me.UpdateCustomerCheck.Name = "UpdateCustomerCheck"
        Me.UpdateCustomerCheck.TabIndex = 7
        Me.UpdateCustomerCheck.UseVisualStyleBackColor = True
        '
        'InvoiceGroup
        '
        Me.InvoiceGroup.Controls.Add(Me.ClosingOptionsGroup)
        Me.InvoiceGroup.Controls.Add(Me.ProtectionOptionsGroup)
        Me.InvoiceGroup.Name = "InvoiceGroup"
        Me.InvoiceGroup.TabIndex = 0
        Me.InvoiceGroup.TabStop = False
        '
        'ClosingOptionsGroup
        '
        Me.ClosingOptionsGroup.Controls.Add(Me.ClosingPromptRadio)
        Me.ClosingOptionsGroup.Controls.Add(Me.ClosingSaveRadio)
        Me.ClosingOptionsGroup.Controls.Add(Me.ClosingDiscardRadio)
        Me.ClosingOptionsGroup.Name = "ClosingOptionsGroup"
        Me.ClosingOptionsGroup.TabIndex = 0
        Me.ClosingOptionsGroup.TabStop = False
        '
        'ClosingPromptRadio
        '
        Me.ClosingPromptRadio.AutoSize = True
        Me.ClosingPromptRadio.Name = "ClosingPromptRadio"
        Me.ClosingPromptRadio.TabIndex = 1
        Me.ClosingPromptRadio.TabStop = True
        Me.ClosingPromptRadio.UseVisualStyleBackColor = True
        '
        'ClosingSaveRadio
        '
        Me.ClosingSaveRadio.AutoSize = True
        Me.ClosingSaveRadio.Name = "ClosingSaveRadio"
        Me.ClosingSaveRadio.TabIndex = 2
        Me.ClosingSaveRadio.TabStop = True
        Me.ClosingSaveRadio.UseVisualStyleBackColor = True
        '
        'ClosingDiscardRadio
        '
        Me.ClosingDiscardRadio.AutoSize = True
        Me.ClosingDiscardRadio.Name = "ClosingDiscardRadio"
        Me.ClosingDiscardRadio.TabIndex = 0
        Me.ClosingDiscardRadio.TabStop = True
        Me.ClosingDiscardRadio.UseVisualStyleBackColor = True
        '
        'ProtectionOptionsGroup
        '
        Me.ProtectionOptionsGroup.Controls.Add(Me.TemplatePasswordBox)
        Me.ProtectionOptionsGroup.Controls.Add(Me.ProtectionWarningRadio)
        Me.ProtectionOptionsGroup.Controls.Add(Me.TemplateSectionLabel)
        Me.ProtectionOptionsGroup.Controls.Add(Me.ProtectionIgnoreRadio)
        Me.ProtectionOptionsGroup.Controls.Add(Me.ProtectionAutoRadio)
        Me.ProtectionOptionsGroup.Name = "ProtectionOptionsGroup"
        Me.ProtectionOptionsGroup.TabIndex = 1
        Me.ProtectionOptionsGroup.TabStop = False
        '
        'TemplatePasswordBox
        '
        Me.TemplatePasswordBox.Name = "TemplatePasswordBox"
        Me.TemplatePasswordBox.TabIndex = 3
        Me.TemplatePasswordBox.UseSystemPasswordChar = True
        '
        'ProtectionWarningRadio
        '
        Me.ProtectionWarningRadio.AutoSize = True
        Me.ProtectionWarningRadio.Name = "ProtectionWarningRadio"
        Me.ProtectionWarningRadio.TabIndex = 0
        Me.ProtectionWarningRadio.TabStop = True
        Me.ProtectionWarningRadio.UseVisualStyleBackColor = True
        '
        'TemplateSectionLabel
        '
        Me.TemplateSectionLabel.AutoSize = True
        Me.TemplateSectionLabel.Name = "TemplateSectionLabel"
        Me.TemplateSectionLabel.TabIndex = 3
        '
        'ProtectionIgnoreRadio
        '
        Me.ProtectionIgnoreRadio.AutoSize = True
        Me.ProtectionIgnoreRadio.Name = "ProtectionIgnoreRadio"
        Me.ProtectionIgnoreRadio.TabIndex = 2
        Me.ProtectionIgnoreRadio.TabStop = True
        Me.ProtectionIgnoreRadio.UseVisualStyleBackColor = True
        '
        'ProtectionAutoRadio
        '
        Me.ProtectionAutoRadio.AutoSize = True
        Me.ProtectionAutoRadio.Name = "ProtectionAutoRadio"
        Me.ProtectionAutoRadio.TabIndex = 1
        Me.ProtectionAutoRadio.TabStop = True
        Me.ProtectionAutoRadio.UseVisualStyleBackColor = True
        '
        'TaxTab
        '
        Me.TaxTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TaxTab.Controls.Add(Me.TemplateFlowPanel)
        Me.TaxTab.ImageIndex = 8
        Me.TaxTab.Name = "TaxTab"
        Me.TaxTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TaxTab.TabIndex = 1
        Me.TaxTab.UseVisualStyleBackColor = True
        '
        'TemplateFlowPanel
        '
        Me.TemplateFlowPanel.AutoScroll = True
        Me.TemplateFlowPanel.Controls.Add(Me.CopiesCaption)
        Me.TemplateFlowPanel.Controls.Add(Me.TaxTypeGroup)
        Me.TemplateFlowPanel.Controls.Add(Me.TemplatePanel)
        Me.TemplateFlowPanel.Controls.Add(Me.TaxIncludingShippingCheck)
        Me.TemplateFlowPanel.Controls.Add(Me.Tax2AppliedTo1Check)
        Me.TemplateFlowPanel.Controls.Add(Me.TaxRateCanBeZeroCheck)
        Me.TemplateFlowPanel.Controls.Add(Me.TemplateNoteLabel)
        Me.TemplateFlowPanel.Controls.Add(Me.RibbonSectionLabel)
        Me.TemplateFlowPanel.Controls.Add(Me.TaxApplyButton)
        Me.TemplateFlowPanel.Name = "TemplateFlowPanel"
        '
        'CopiesCaption
        '
        Me.CopiesCaption.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.CopiesCaption, True)
        Me.CopiesCaption.Name = "CopiesCaption"
        Me.CopiesCaption.TabIndex = 0
        '
        'TaxTypeGroup
        '
        Me.TaxTypeGroup.Controls.Add(Me.TaxTypeTwoOption)
        Me.TaxTypeGroup.Controls.Add(Me.TaxTypeOneOption)
        Me.TaxTypeGroup.Controls.Add(Me.TaxTypeZeroOption)
        Me.TemplateFlowPanel.SetFlowBreak(Me.TaxTypeGroup, True)
        Me.TaxTypeGroup.Name = "TaxTypeGroup"
        Me.TaxTypeGroup.TabIndex = 1
        Me.TaxTypeGroup.TabStop = False
        '
        'TaxTypeTwoOption
        '
        Me.TaxTypeTwoOption.AutoSize = True
        Me.TaxTypeTwoOption.Name = "TaxTypeTwoOption"
        Me.TaxTypeTwoOption.TabIndex = 2
        Me.TaxTypeTwoOption.UseVisualStyleBackColor = True
        '
        'TaxTypeOneOption
        '
        Me.TaxTypeOneOption.AutoSize = True
        Me.TaxTypeOneOption.Checked = True
        Me.TaxTypeOneOption.Name = "TaxTypeOneOption"
        Me.TaxTypeOneOption.TabIndex = 1
        Me.TaxTypeOneOption.TabStop = True
        Me.TaxTypeOneOption.UseVisualStyleBackColor = True
        '
        'TaxTypeZeroOption
        '
        Me.TaxTypeZeroOption.AutoSize = True
        Me.TaxTypeZeroOption.Name = "TaxTypeZeroOption"
        Me.TaxTypeZeroOption.TabIndex = 0
        Me.TaxTypeZeroOption.TabStop = True
        Me.TaxTypeZeroOption.UseVisualStyleBackColor = True
        '
        'TemplatePanel
        '
        Me.TemplatePanel.Controls.Add(Me.TaxName1Label)
        Me.TemplatePanel.Controls.Add(Me.TaxName2Label)
        Me.TemplatePanel.Controls.Add(Me.TaxName1Text)
        Me.TemplatePanel.Controls.Add(Me.TaxRate2Text)
        Me.TemplatePanel.Controls.Add(Me.TaxName2Text)
        Me.TemplatePanel.Controls.Add(Me.TaxRate1Label)
        Me.TemplatePanel.Controls.Add(Me.TaxRate2Label)
        Me.TemplatePanel.Controls.Add(Me.TaxRate1Text)
        Me.TemplateFlowPanel.SetFlowBreak(Me.TemplatePanel, True)
        Me.TemplatePanel.Name = "TemplatePanel"
        '
        'TaxName1Label
        '
        Me.TaxName1Label.AutoSize = True
        Me.TaxName1Label.Name = "TaxName1Label"
        Me.TaxName1Label.TabIndex = 2
        '
        'TaxName2Label
        '
        Me.TaxName2Label.AutoSize = True
        Me.TaxName2Label.Name = "TaxName2Label"
        Me.TaxName2Label.TabIndex = 3
        '
        'TaxName1Text
        '
        Me.TaxName1Text.Name = "TaxName1Text"
        Me.TaxName1Text.TabIndex = 0
        '
        'TaxRate2Text
        '
        Me.TaxRate2Text.Name = "TaxRate2Text"
        Me.TaxRate2Text.TabIndex = 3
        '
        'TaxName2Text
        '
        Me.TaxName2Text.Name = "TaxName2Text"
        Me.TaxName2Text.TabIndex = 2
        '
        'TaxRate1Label
        '
        Me.TaxRate1Label.AutoSize = True
        Me.TaxRate1Label.Name = "TaxRate1Label"
        Me.TaxRate1Label.TabIndex = 6
        '
        'TaxRate2Label
        '
        Me.TaxRate2Label.AutoSize = True
        Me.TaxRate2Label.Name = "TaxRate2Label"
        Me.TaxRate2Label.TabIndex = 7
        '
        'TaxRate1Text
        '
        Me.TaxRate1Text.Name = "TaxRate1Text"
        Me.TaxRate1Text.TabIndex = 1
        '
        'TaxIncludingShippingCheck
        '
        Me.TaxIncludingShippingCheck.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.TaxIncludingShippingCheck, True)
        Me.TaxIncludingShippingCheck.Name = "TaxIncludingShippingCheck"
        Me.TaxIncludingShippingCheck.TabIndex = 0
        Me.TaxIncludingShippingCheck.UseVisualStyleBackColor = True
        '
        'Tax2AppliedTo1Check
        '
        Me.Tax2AppliedTo1Check.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.Tax2AppliedTo1Check, True)
        Me.Tax2AppliedTo1Check.Name = "Tax2AppliedTo1Check"
        Me.Tax2AppliedTo1Check.TabIndex = 1
        Me.Tax2AppliedTo1Check.UseVisualStyleBackColor = True
        '
        'TaxRateCanBeZeroCheck
        '
        Me.TaxRateCanBeZeroCheck.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.TaxRateCanBeZeroCheck, True)
        Me.TaxRateCanBeZeroCheck.Name = "TaxRateCanBeZeroCheck"
        Me.TaxRateCanBeZeroCheck.TabIndex = 2
        Me.TaxRateCanBeZeroCheck.UseVisualStyleBackColor = True
        '
        'TemplateNoteLabel
        '
        Me.TemplateNoteLabel.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.TemplateNoteLabel, True)
        Me.TemplateNoteLabel.Name = "TemplateNoteLabel"
        Me.TemplateNoteLabel.TabIndex = 0
        '
        'RibbonSectionLabel
        '
        Me.RibbonSectionLabel.AutoSize = True
        Me.TemplateFlowPanel.SetFlowBreak(Me.RibbonSectionLabel, True)
        Me.RibbonSectionLabel.Name = "RibbonSectionLabel"
        Me.RibbonSectionLabel.TabIndex = 3
        Me.RibbonSectionLabel.Text = resources.GetString("RibbonSectionLabel.Text")
        '
        'TaxApplyButton
        '
        Me.TemplateFlowPanel.SetFlowBreak(Me.TaxApplyButton, True)
        Me.TaxApplyButton.Name = "TaxApplyButton"
        Me.TaxApplyButton.TabIndex = 4
        Me.TaxApplyButton.UseVisualStyleBackColor = True
        '
        'MiscTab
        '
        Me.MiscTab.Controls.Add(Me.DefaultSalesRepLabel)
        Me.MiscTab.Controls.Add(Me.DefaultCustomerCategoryCombo)
        Me.MiscTab.Controls.Add(Me.DefaultShipOptionLabel)
        Me.MiscTab.Controls.Add(Me.DefaultProductCategoryLabel)
        Me.MiscTab.Controls.Add(Me.DefaultSalesRepCombo)
        Me.MiscTab.Controls.Add(Me.DefaultProductCategoryCombo)
        Me.MiscTab.Controls.Add(Me.DefaultCustomerCategoryLabel)
        Me.MiscTab.Controls.Add(Me.DefaultShipOptionCombo)
        Me.MiscTab.Controls.Add(Me.DefaultPaymentTypeCombo)
        Me.MiscTab.Controls.Add(Me.MiscNoteLabel)
        Me.MiscTab.Controls.Add(Me.PrintOptionsPanel)
        Me.MiscTab.Controls.Add(Me.MiscApplyButton)
        Me.MiscTab.Controls.Add(Me.MiscEditSalesRepButton)
        Me.MiscTab.Controls.Add(Me.MiscEditProductCategoryButton)
        Me.MiscTab.Controls.Add(Me.MiscEditCustomerCategoryButton)
        Me.MiscTab.Controls.Add(Me.MiscEditShipOptionButton)
        Me.MiscTab.Controls.Add(Me.EditPaymentTypeButton)
        Me.MiscTab.ImageIndex = 4
        Me.MiscTab.Name = "MiscTab"
        Me.MiscTab.TabIndex = 2
        Me.MiscTab.UseVisualStyleBackColor = True
        '
        'DefaultSalesRepLabel
        '
        Me.DefaultSalesRepLabel.AutoSize = True
        Me.DefaultSalesRepLabel.Name = "DefaultSalesRepLabel"
        Me.DefaultSalesRepLabel.TabIndex = 5
        '
        'DefaultCustomerCategoryCombo
        '
        Me.DefaultCustomerCategoryCombo.FormattingEnabled = True
        Me.DefaultCustomerCategoryCombo.Name = "DefaultCustomerCategoryCombo"
        Me.DefaultCustomerCategoryCombo.TabIndex = 4
        '
        'DefaultShipOptionLabel
        '
        Me.DefaultShipOptionLabel.AutoSize = True
        Me.DefaultShipOptionLabel.Name = "DefaultShipOptionLabel"
        Me.DefaultShipOptionLabel.TabIndex = 2
        '
        'DefaultProductCategoryLabel
        '
        Me.DefaultProductCategoryLabel.AutoSize = True
        Me.DefaultProductCategoryLabel.Name = "DefaultProductCategoryLabel"
        Me.DefaultProductCategoryLabel.TabIndex = 4
        '
        'DefaultSalesRepCombo
        '
        Me.DefaultSalesRepCombo.FormattingEnabled = True
        Me.DefaultSalesRepCombo.Name = "DefaultSalesRepCombo"
        Me.DefaultSalesRepCombo.TabIndex = 8
        '
        'DefaultProductCategoryCombo
        '
        Me.DefaultProductCategoryCombo.FormattingEnabled = True
        Me.DefaultProductCategoryCombo.Name = "DefaultProductCategoryCombo"
        Me.DefaultProductCategoryCombo.TabIndex = 6
        '
        'DefaultCustomerCategoryLabel
        '
        Me.DefaultCustomerCategoryLabel.AutoSize = True
        Me.DefaultCustomerCategoryLabel.Name = "DefaultCustomerCategoryLabel"
        Me.DefaultCustomerCategoryLabel.TabIndex = 3
        '
        'DefaultShipOptionCombo
        '
        Me.DefaultShipOptionCombo.FormattingEnabled = True
        Me.DefaultShipOptionCombo.Name = "DefaultShipOptionCombo"
        Me.DefaultShipOptionCombo.TabIndex = 2
        '
        'DefaultPaymentTypeCombo
        '
        Me.DefaultPaymentTypeCombo.FormattingEnabled = True
        Me.DefaultPaymentTypeCombo.Name = "DefaultPaymentTypeCombo"
        Me.DefaultPaymentTypeCombo.TabIndex = 0
        '
        'MiscNoteLabel
        '
        Me.MiscNoteLabel.AutoSize = True
        Me.MiscNoteLabel.Name = "MiscNoteLabel"
        Me.MiscNoteLabel.TabIndex = 6
        '
        'PrintOptionsPanel
        '
        Me.PrintOptionsPanel.Controls.Add(Me.DefaultPaymentLabel)
        Me.PrintOptionsPanel.Name = "PrintOptionsPanel"
        '
        'DefaultPaymentLabel
        '
        Me.DefaultPaymentLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefaultPaymentLabel.Location = New System.Drawing.Point(0, 0)
        Me.DefaultPaymentLabel.Name = "DefaultPaymentLabel"
        Me.DefaultPaymentLabel.TabIndex = 1
        '
        'MiscApplyButton
        '
        Me.MiscApplyButton.Name = "MiscApplyButton"
        Me.MiscApplyButton.UseVisualStyleBackColor = True
        '
        'MiscEditSalesRepButton
        '
        Me.MiscEditSalesRepButton.Name = "MiscEditSalesRepButton"
        Me.MiscEditSalesRepButton.UseVisualStyleBackColor = True
        '
        'MiscEditProductCategoryButton
        '
        Me.MiscEditProductCategoryButton.Name = "MiscEditProductCategoryButton"
        Me.MiscEditProductCategoryButton.TabIndex = 7
        Me.MiscEditProductCategoryButton.UseVisualStyleBackColor = True
        '
        'MiscEditCustomerCategoryButton
        '
        Me.MiscEditCustomerCategoryButton.Name = "MiscEditCustomerCategoryButton"
        Me.MiscEditCustomerCategoryButton.TabIndex = 5
        Me.MiscEditCustomerCategoryButton.UseVisualStyleBackColor = True
        '
        'MiscEditShipOptionButton
        '
        Me.MiscEditShipOptionButton.Name = "MiscEditShipOptionButton"
        Me.MiscEditShipOptionButton.TabIndex = 3
        Me.MiscEditShipOptionButton.UseVisualStyleBackColor = True
        '
        'EditPaymentTypeButton
        '
        Me.EditPaymentTypeButton.Name = "EditPaymentTypeButton"
        Me.EditPaymentTypeButton.TabIndex = 1
        Me.EditPaymentTypeButton.UseVisualStyleBackColor = True
        '
        'DatabaseTab
        '
        Me.DatabaseTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DatabaseTab.Controls.Add(Me.ServerSettingsPanel)
        Me.DatabaseTab.Controls.Add(Me.DatabaseConnectionTabs)
        Me.DatabaseTab.Controls.Add(Me.CellLookupHeaderLabel)
        Me.DatabaseTab.Controls.Add(Me.DatabaseOptionsTabs)
        Me.DatabaseTab.ImageIndex = 3
        Me.DatabaseTab.Name = "DatabaseTab"
        Me.DatabaseTab.TabIndex = 4
        Me.DatabaseTab.UseVisualStyleBackColor = True
        '
        'ServerSettingsPanel
        '
        Me.ServerSettingsPanel.Controls.Add(Me.DbSqlServerLabel16)
        Me.ServerSettingsPanel.Name = "ServerSettingsPanel"
        Me.ServerSettingsPanel.TabIndex = 7
        '
        'DbSqlServerLabel16
        '
        Me.DbSqlServerLabel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbSqlServerLabel16.Location = New System.Drawing.Point(0, 0)
        Me.DbSqlServerLabel16.Name = "DbSqlServerLabel16"
        Me.DbSqlServerLabel16.TabIndex = 0
        '
        'DatabaseConnectionTabs
        '
        Me.DatabaseConnectionTabs.Controls.Add(Me.DbAccessTabPage)
        Me.DatabaseConnectionTabs.Controls.Add(Me.DbSqlServerTabPage)
        Me.DatabaseConnectionTabs.Name = "DatabaseConnectionTabs"
        Me.DatabaseConnectionTabs.SelectedIndex = 0
        Me.DatabaseConnectionTabs.TabIndex = 0
        '
        'DbAccessTabPage
        '
        Me.DbAccessTabPage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DbAccessTabPage.Controls.Add(Me.CompactDatabaseButton)
        Me.DbAccessTabPage.Controls.Add(Me.DatabaseAccessBox)
        Me.DbAccessTabPage.Controls.Add(Me.DatabaseSettingsPanel)
        Me.DbAccessTabPage.Controls.Add(Me.DbAccessCreateButton)
        Me.DbAccessTabPage.Controls.Add(Me.DbAccessOpenButton)
        Me.DbAccessTabPage.Controls.Add(Me.BackupSchedulerButton)
        Me.DbAccessTabPage.Controls.Add(Me.PrintCopiesCaption)
        Me.DbAccessTabPage.Name = "DbAccessTabPage"
        Me.DbAccessTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DbAccessTabPage.TabIndex = 0
        Me.DbAccessTabPage.UseVisualStyleBackColor = True
        '
        'CompactDatabaseButton
        '
        Me.CompactDatabaseButton.Name = "CompactDatabaseButton"
        Me.CompactDatabaseButton.TabIndex = 4
        Me.CompactDatabaseButton.UseVisualStyleBackColor = True
        '
        'DatabaseAccessBox
        '
        Me.DatabaseAccessBox.Name = "DatabaseAccessBox"
        Me.DatabaseAccessBox.ReadOnly = True
        Me.DatabaseAccessBox.TabIndex = 0
        '
        'DatabaseSettingsPanel
        '
        Me.DatabaseSettingsPanel.Controls.Add(Me.DbSqlServerLabel15)
        Me.DatabaseSettingsPanel.Name = "DatabaseSettingsPanel"
        Me.DatabaseSettingsPanel.TabIndex = 5
        '
        'DbSqlServerLabel15
        '
        Me.DbSqlServerLabel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbSqlServerLabel15.Location = New System.Drawing.Point(0, 0)
        Me.DbSqlServerLabel15.Name = "DbSqlServerLabel15"
        Me.DbSqlServerLabel15.TabIndex = 0
        '
        'DbAccessCreateButton
        '
        Me.DbAccessCreateButton.Name = "DbAccessCreateButton"
        Me.DbAccessCreateButton.TabIndex = 2
        Me.DbAccessCreateButton.UseVisualStyleBackColor = True
        '
        'DbAccessOpenButton
        '
        Me.DbAccessOpenButton.Name = "DbAccessOpenButton"
        Me.DbAccessOpenButton.TabIndex = 1
        Me.DbAccessOpenButton.UseVisualStyleBackColor = True
        '
        'BackupSchedulerButton
        '
        Me.BackupSchedulerButton.Name = "BackupSchedulerButton"
        Me.BackupSchedulerButton.TabIndex = 3
        Me.BackupSchedulerButton.UseVisualStyleBackColor = True
        '
        'PrintCopiesCaption
        '
        Me.PrintCopiesCaption.AutoSize = True
        Me.PrintCopiesCaption.Name = "PrintCopiesCaption"
        Me.PrintCopiesCaption.TabIndex = 0
        '
        'DbSqlServerTabPage
        '
        Me.DbSqlServerTabPage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DbSqlServerTabPage.Controls.Add(Me.LayoutPanel1)
        Me.DbSqlServerTabPage.Name = "DbSqlServerTabPage"
        Me.DbSqlServerTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DbSqlServerTabPage.TabIndex = 1
        Me.DbSqlServerTabPage.UseVisualStyleBackColor = True
        '
        'LayoutPanel1
        '
        Me.LayoutPanel1.ColumnCount = 4
        Me.LayoutPanel1.Controls.Add(Me.DbSqlLabel8, 0, 0)
        Me.LayoutPanel1.Controls.Add(Me.ActiveServerNameBox, 1, 0)
        Me.LayoutPanel1.Controls.Add(Me.DbSqlLabel25, 2, 0)
        Me.LayoutPanel1.Controls.Add(Me.ActiveDatabaseNameBox, 3, 0)
        Me.LayoutPanel1.Controls.Add(Me.DbSqlLabel26, 0, 1)
        Me.LayoutPanel1.Controls.Add(Me.DbServerNameLabel, 0, 3)
        Me.LayoutPanel1.Controls.Add(Me.DbServerNamesComboBox, 1, 3)
        Me.LayoutPanel1.Controls.Add(Me.DbServerSectionLabel, 2, 3)
        Me.LayoutPanel1.Controls.Add(Me.DbServerAuthenticationCombo, 3, 3)
        Me.LayoutPanel1.Controls.Add(Me.DatabaseCaption, 0, 4)
        Me.LayoutPanel1.Controls.Add(Me.ServerLoginNameBox, 1, 4)
        Me.LayoutPanel1.Controls.Add(Me.ServerLoginCaption, 2, 4)
        Me.LayoutPanel1.Controls.Add(Me.ServerLoginPasswordBox, 3, 4)
        Me.LayoutPanel1.Controls.Add(Me.DbDatabaseNameLabel, 0, 5)
        Me.LayoutPanel1.Controls.Add(Me.DbDatabaseNameComboBox, 1, 5)
        Me.LayoutPanel1.Controls.Add(Me.DbServerCreateNewDatabaseCheck, 2, 5)
        Me.LayoutPanel1.Controls.Add(Me.RememberServerLoginCheckBox, 0, 6)
        Me.LayoutPanel1.Controls.Add(Me.DbSqlRefreshButton, 2, 7)
        Me.LayoutPanel1.Controls.Add(Me.DbSqlConnectButton, 3, 7)
        Me.LayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.LayoutPanel1.Name = "LayoutPanel1"
        Me.LayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.LayoutPanel1.RowCount = 8
        '
        'DbSqlLabel8
        '
        Me.DbSqlLabel8.AutoSize = True
        Me.DbSqlLabel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbSqlLabel8.Location = New System.Drawing.Point(3, 5)
        Me.DbSqlLabel8.Name = "DbSqlLabel8"
        Me.DbSqlLabel8.TabIndex = 0
        '
        'ActiveServerNameBox
        '
        Me.ActiveServerNameBox.Name = "ActiveServerNameBox"
        Me.ActiveServerNameBox.ReadOnly = True
        Me.ActiveServerNameBox.TabIndex = 0
        '
        'DbSqlLabel25
        '
        Me.DbSqlLabel25.AutoSize = True
        Me.DbSqlLabel25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbSqlLabel25.Name = "DbSqlLabel25"
        Me.DbSqlLabel25.TabIndex = 2
        '
        'ActiveDatabaseNameBox
        '
        Me.ActiveDatabaseNameBox.Name = "ActiveDatabaseNameBox"
        Me.ActiveDatabaseNameBox.ReadOnly = True
        Me.ActiveDatabaseNameBox.TabIndex = 1
        '
        'DbSqlLabel26
        '
        Me.LayoutPanel1.SetColumnSpan(Me.DbSqlLabel26, 4)
        Me.DbSqlLabel26.Name = "DbSqlLabel26"
        Me.LayoutPanel1.SetRowSpan(Me.DbSqlLabel26, 2)
        Me.DbSqlLabel26.TabIndex = 4
        Me.DbSqlLabel26.Text = resources.GetString("DbSqlLabel26.Text")
        '
        'DbServerNameLabel
        '
        Me.DbServerNameLabel.AutoSize = True
        Me.DbServerNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbServerNameLabel.Name = "DbServerNameLabel"
        Me.DbServerNameLabel.TabIndex = 5
        '
        'DbServerNamesComboBox
        '
        Me.DbServerNamesComboBox.FormattingEnabled = True
        Me.DbServerNamesComboBox.Name = "DbServerNamesComboBox"
        Me.DbServerNamesComboBox.TabIndex = 2
        '
        'DbServerSectionLabel
        '
        Me.DbServerSectionLabel.AutoSize = True
        Me.DbServerSectionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbServerSectionLabel.Name = "DbServerSectionLabel"
        '
        'DbServerAuthenticationCombo
        '
        Me.DbServerAuthenticationCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DbServerAuthenticationCombo.FormattingEnabled = True
        Me.DbServerAuthenticationCombo.Name = "DbServerAuthenticationCombo"
        Me.DbServerAuthenticationCombo.TabIndex = 3
        '
        'DatabaseCaption
        '
        Me.DatabaseCaption.AutoSize = True
        Me.DatabaseCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatabaseCaption.Name = "DatabaseCaption"
        '
        'ServerLoginNameBox
        '
        Me.ServerLoginNameBox.Name = "ServerLoginNameBox"
        Me.ServerLoginNameBox.TabIndex = 4
        '
        'ServerLoginCaption
        '
        Me.ServerLoginCaption.AutoSize = True
        Me.ServerLoginCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ServerLoginCaption.Name = "ServerLoginCaption"
        '
        'ServerLoginPasswordBox
        '
        Me.ServerLoginPasswordBox.Name = "ServerLoginPasswordBox"
        Me.ServerLoginPasswordBox.TabIndex = 5
        '
        'DbDatabaseNameLabel
        '
        Me.DbDatabaseNameLabel.AutoSize = True
        Me.DbDatabaseNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbDatabaseNameLabel.Name = "DbDatabaseNameLabel"
        Me.DbDatabaseNameLabel.TabIndex = 8
        '
        'DbDatabaseNameComboBox
        '
        Me.DbDatabaseNameComboBox.FormattingEnabled = True
        Me.DbDatabaseNameComboBox.Name = "DbDatabaseNameComboBox"
        Me.DbDatabaseNameComboBox.TabIndex = 6
        '
        'DbServerCreateNewDatabaseCheck
        '
        Me.DbServerCreateNewDatabaseCheck.AutoSize = True
        Me.LayoutPanel1.SetColumnSpan(Me.DbServerCreateNewDatabaseCheck, 2)
        Me.DbServerCreateNewDatabaseCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbServerCreateNewDatabaseCheck.Name = "DbServerCreateNewDatabaseCheck"
        Me.DbServerCreateNewDatabaseCheck.TabIndex = 7
        Me.DbServerCreateNewDatabaseCheck.UseVisualStyleBackColor = True
        '
        'RememberServerLoginCheckBox
        '
        Me.RememberServerLoginCheckBox.AutoSize = True
        Me.LayoutPanel1.SetColumnSpan(Me.RememberServerLoginCheckBox, 2)
        Me.RememberServerLoginCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RememberServerLoginCheckBox.Name = "RememberServerLoginCheckBox"
        Me.LayoutPanel1.SetRowSpan(Me.RememberServerLoginCheckBox, 2)
        Me.RememberServerLoginCheckBox.TabIndex = 8
        Me.RememberServerLoginCheckBox.UseVisualStyleBackColor = True
        '
        'DbSqlRefreshButton
        '
        Me.DbSqlRefreshButton.Name = "DbSqlRefreshButton"
        Me.DbSqlRefreshButton.UseVisualStyleBackColor = True
        '
        'DbSqlConnectButton
        '
        Me.DbSqlConnectButton.Name = "DbSqlConnectButton"
        Me.DbSqlConnectButton.UseVisualStyleBackColor = True
        '
        'CellLookupHeaderLabel
        '
        Me.CellLookupHeaderLabel.AutoSize = True
        Me.CellLookupHeaderLabel.Name = "CellLookupHeaderLabel"
        Me.CellLookupHeaderLabel.TabIndex = 6
        '
        'DatabaseOptionsTabs
        '
        Me.DatabaseOptionsTabs.Controls.Add(Me.DatabaseRulesTab)
        Me.DatabaseOptionsTabs.Controls.Add(Me.DatabaseToolsTab)
        Me.DatabaseOptionsTabs.Name = "DatabaseOptionsTabs"
        Me.DatabaseOptionsTabs.SelectedIndex = 0
        Me.DatabaseOptionsTabs.TabIndex = 8
        '
        'DatabaseRulesTab
        '
        Me.DatabaseRulesTab.Controls.Add(Me.LayoutPanel2)
        Me.DatabaseRulesTab.Name = "DatabaseRulesTab"
        Me.DatabaseRulesTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DatabaseRulesTab.TabIndex = 0
        Me.DatabaseRulesTab.UseVisualStyleBackColor = True
        '
        'LayoutPanel2
        '
        Me.LayoutPanel2.ColumnCount = 6
        Me.LayoutPanel2.Controls.Add(Me.IdLabel19, 0, 0)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel22, 1, 1)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel23, 2, 1)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel24, 3, 1)
        Me.LayoutPanel2.Controls.Add(Me.SectionLabel46, 4, 1)
        Me.LayoutPanel2.Controls.Add(Me.SectionLabel49, 5, 1)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel20, 0, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdFormatCustomerBox, 1, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdFormatProductBox, 2, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdFormatInvoiceBox, 3, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdFormatQuoteBox, 4, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdFormatPurchaseOrderBox, 5, 2)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel21, 0, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdValueCustomerBox, 1, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdValueProductBox, 2, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdValueInvoiceBox, 3, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdValueQuoteBox, 4, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdValuePurchaseOrderBox, 5, 3)
        Me.LayoutPanel2.Controls.Add(Me.IdLabel17, 0, 4)
        Me.LayoutPanel2.Controls.Add(Me.IdDigitsBox, 1, 4)
        Me.LayoutPanel2.Controls.Add(Me.IdApplyButton, 4, 4)
        Me.LayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.LayoutPanel2.Name = "LayoutPanel2"
        Me.LayoutPanel2.RowCount = 6
        Me.LayoutPanel2.TabIndex = 7
        '
        'IdLabel19
        '
        Me.IdLabel19.AutoSize = True
        Me.LayoutPanel2.SetColumnSpan(Me.IdLabel19, 6)
        Me.IdLabel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel19.Location = New System.Drawing.Point(3, 0)
        Me.IdLabel19.Name = "IdLabel19"
        Me.IdLabel19.TabIndex = 0
        '
        'IdLabel22
        '
        Me.IdLabel22.AutoSize = True
        Me.IdLabel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel22.Name = "IdLabel22"
        Me.IdLabel22.TabIndex = 0
        '
        'IdLabel23
        '
        Me.IdLabel23.AutoSize = True
        Me.IdLabel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel23.Name = "IdLabel23"
        Me.IdLabel23.TabIndex = 1
        '
        'IdLabel24
        '
        Me.IdLabel24.AutoSize = True
        Me.IdLabel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel24.Name = "IdLabel24"
        Me.IdLabel24.TabIndex = 2
        '
        'SectionLabel46
        '
        Me.SectionLabel46.AutoSize = True
        Me.SectionLabel46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionLabel46.Name = "SectionLabel46"
        Me.SectionLabel46.TabIndex = 3
        '
        'SectionLabel49
        '
        Me.SectionLabel49.AutoSize = True
        Me.SectionLabel49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionLabel49.Name = "SectionLabel49"
        Me.SectionLabel49.TabIndex = 4
        '
        'IdLabel20
        '
        Me.IdLabel20.AutoSize = True
        Me.IdLabel20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel20.Name = "IdLabel20"
        Me.IdLabel20.TabIndex = 3
        '
        'IdFormatCustomerBox
        '
        Me.IdFormatCustomerBox.Name = "IdFormatCustomerBox"
        Me.IdFormatCustomerBox.TabIndex = 5
        '
        'IdFormatProductBox
        '
        Me.IdFormatProductBox.Name = "IdFormatProductBox"
        Me.IdFormatProductBox.TabIndex = 6
        '
        'IdFormatInvoiceBox
        '
        Me.IdFormatInvoiceBox.Name = "IdFormatInvoiceBox"
        Me.IdFormatInvoiceBox.TabIndex = 7
        '
        'IdFormatQuoteBox
        '
        Me.IdFormatQuoteBox.Name = "IdFormatQuoteBox"
        Me.IdFormatQuoteBox.TabIndex = 8
        '
        'IdFormatPurchaseOrderBox
        '
        Me.IdFormatPurchaseOrderBox.Name = "IdFormatPurchaseOrderBox"
        '
        'IdLabel21
        '
        Me.IdLabel21.AutoSize = True
        Me.IdLabel21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel21.Name = "IdLabel21"
        Me.IdLabel21.TabIndex = 7
        '
        'IdValueCustomerBox
        '
        Me.IdValueCustomerBox.Name = "IdValueCustomerBox"
        '
        'IdValueProductBox
        '
        Me.IdValueProductBox.Name = "IdValueProductBox"
        '
        'IdValueInvoiceBox
        '
        Me.IdValueInvoiceBox.Name = "IdValueInvoiceBox"
        '
        'IdValueQuoteBox
        '
        Me.IdValueQuoteBox.Name = "IdValueQuoteBox"
        '
        'IdValuePurchaseOrderBox
        '
        Me.IdValuePurchaseOrderBox.Name = "IdValuePurchaseOrderBox"
        '
        'IdLabel17
        '
        Me.IdLabel17.AutoSize = True
        Me.IdLabel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdLabel17.Name = "IdLabel17"
        '
        'IdDigitsBox
        '
        Me.IdDigitsBox.Name = "IdDigitsBox"
        '
        'IdApplyButton
        '
        Me.LayoutPanel2.SetColumnSpan(Me.IdApplyButton, 2)
        Me.IdApplyButton.Name = "IdApplyButton"
        Me.LayoutPanel2.SetRowSpan(Me.IdApplyButton, 2)
        Me.IdApplyButton.UseVisualStyleBackColor = True
        '
        'DatabaseToolsTab
        '
        Me.DatabaseToolsTab.Controls.Add(Me.ArchiveDataButton)
        Me.DatabaseToolsTab.Controls.Add(Me.RecalculateDataButton)
        Me.DatabaseToolsTab.Controls.Add(Me.ToolsSectionLabel51)
        Me.DatabaseToolsTab.Controls.Add(Me.ToolsSectionLabel50)
        Me.DatabaseToolsTab.Name = "DatabaseToolsTab"
        Me.DatabaseToolsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DatabaseToolsTab.TabIndex = 1
        Me.DatabaseToolsTab.UseVisualStyleBackColor = True
        '
        'ArchiveDataButton
        '
        Me.ArchiveDataButton.Name = "ArchiveDataButton"
        Me.ArchiveDataButton.TabIndex = 1
        Me.ArchiveDataButton.UseVisualStyleBackColor = True
        Me.ArchiveDataButton.Visible = False
        '
        'RecalculateDataButton
        '
        Me.RecalculateDataButton.Name = "RecalculateDataButton"
        Me.RecalculateDataButton.TabIndex = 2
        Me.RecalculateDataButton.UseVisualStyleBackColor = True
        '
        'ToolsSectionLabel51
        '
        Me.ToolsSectionLabel51.AutoSize = True
        Me.ToolsSectionLabel51.Name = "ToolsSectionLabel51"
        Me.ToolsSectionLabel51.TabIndex = 5
        '
        'ToolsSectionLabel50
        '
        Me.ToolsSectionLabel50.AutoSize = True
        Me.ToolsSectionLabel50.Name = "ToolsSectionLabel50"
        Me.ToolsSectionLabel50.TabIndex = 4
        Me.ToolsSectionLabel50.Visible = False
        '
        'LookupTab
        '
        Me.LookupTab.Controls.Add(Me.PickerGroupBox9)
        Me.LookupTab.Controls.Add(Me.PickerGroupBox10)
        Me.LookupTab.ImageIndex = 6
        Me.LookupTab.Name = "LookupTab"
        Me.LookupTab.TabIndex = 5
        Me.LookupTab.UseVisualStyleBackColor = True
        '
        'PickerGroupBox9
        '
        Me.PickerGroupBox9.Controls.Add(Me.PickerFlowPanel1)
        Me.PickerGroupBox9.Name = "PickerGroupBox9"
        Me.PickerGroupBox9.TabStop = False
        '
        'PickerFlowPanel1
        '
        Me.PickerFlowPanel1.AutoScroll = True
        Me.PickerFlowPanel1.Controls.Add(Me.ActiveServerCaption)
        Me.PickerFlowPanel1.Controls.Add(Me.ActiveDatabaseCaption)
        Me.PickerFlowPanel1.Controls.Add(Me.CellLookupInvoiceIdCheck)
        Me.PickerFlowPanel1.Controls.Add(Me.CellLookupProductIdCheck)
        Me.PickerFlowPanel1.Controls.Add(Me.CellLookupCustomerIdCheck)
        Me.PickerFlowPanel1.Controls.Add(Me.CellLookupApplyButton)
        Me.PickerFlowPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PickerFlowPanel1.Name = "PickerFlowPanel1"
        Me.PickerFlowPanel1.TabIndex = 0
        '
        'ActiveServerCaption
        '
        Me.ActiveServerCaption.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.ActiveServerCaption, True)
        Me.ActiveServerCaption.Name = "ActiveServerCaption"
        Me.ActiveServerCaption.TabIndex = 0
        '
        'ActiveDatabaseCaption
        '
        Me.ActiveDatabaseCaption.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.ActiveDatabaseCaption, True)
        Me.ActiveDatabaseCaption.Name = "ActiveDatabaseCaption"
        Me.ActiveDatabaseCaption.TabIndex = 0
        '
        'CellLookupInvoiceIdCheck
        '
        Me.CellLookupInvoiceIdCheck.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.CellLookupInvoiceIdCheck, True)
        Me.CellLookupInvoiceIdCheck.Name = "CellLookupInvoiceIdCheck"
        Me.CellLookupInvoiceIdCheck.TabIndex = 1
        Me.CellLookupInvoiceIdCheck.UseVisualStyleBackColor = True
        '
        'CellLookupProductIdCheck
        '
        Me.CellLookupProductIdCheck.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.CellLookupProductIdCheck, True)
        Me.CellLookupProductIdCheck.Name = "CellLookupProductIdCheck"
        Me.CellLookupProductIdCheck.TabIndex = 3
        Me.CellLookupProductIdCheck.UseVisualStyleBackColor = True
        '
        'CellLookupCustomerIdCheck
        '
        Me.CellLookupCustomerIdCheck.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.CellLookupCustomerIdCheck, True)
        Me.CellLookupCustomerIdCheck.Name = "CellLookupCustomerIdCheck"
        Me.CellLookupCustomerIdCheck.TabIndex = 2
        Me.CellLookupCustomerIdCheck.UseVisualStyleBackColor = True
        '
        'CellLookupApplyButton
        '
        Me.CellLookupApplyButton.AutoSize = True
        Me.PickerFlowPanel1.SetFlowBreak(Me.CellLookupApplyButton, True)
        Me.CellLookupApplyButton.Name = "CellLookupApplyButton"
        Me.CellLookupApplyButton.TabIndex = 3
        Me.CellLookupApplyButton.UseVisualStyleBackColor = True
        '
        'PickerGroupBox10
        '
        Me.PickerGroupBox10.Controls.Add(Me.PickerFlowPanel2)
        Me.PickerGroupBox10.Name = "PickerGroupBox10"
        Me.PickerGroupBox10.TabIndex = 0
        Me.PickerGroupBox10.TabStop = False
        '
        'PickerFlowPanel2
        '
        Me.PickerFlowPanel2.AutoScroll = True
        Me.PickerFlowPanel2.Controls.Add(Me.SectionLabel53)
        Me.PickerFlowPanel2.Controls.Add(Me.PickerFlowPanel3)
        Me.PickerFlowPanel2.Controls.Add(Me.PickerFlowPanel4)
        Me.PickerFlowPanel2.Controls.Add(Me.OnSheetPickerApplyButton)
        Me.PickerFlowPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PickerFlowPanel2.Name = "PickerFlowPanel2"
        Me.PickerFlowPanel2.TabIndex = 1
        '
        'SectionLabel53
        '
        Me.SectionLabel53.AutoSize = True
        Me.SectionLabel53.Name = "SectionLabel53"
        Me.SectionLabel53.TabIndex = 0
        '
        'PickerFlowPanel3
        '
        Me.PickerFlowPanel3.Controls.Add(Me.OnSheetPickerShippingAddressCheck)
        Me.PickerFlowPanel3.Controls.Add(Me.OnSheetPickerBillIdCheck)
        Me.PickerFlowPanel3.Controls.Add(Me.OnSheetPickerBillingTargetCheck)
        Me.PickerFlowPanel3.Controls.Add(Me.OnSheetPickerShippingOptionCheck)
        Me.PickerFlowPanel3.Name = "PickerFlowPanel3"
        Me.PickerFlowPanel3.TabIndex = 8
        '
        'OnSheetPickerShippingAddressCheck
        '
        Me.OnSheetPickerShippingAddressCheck.AutoSize = True
        Me.PickerFlowPanel3.SetFlowBreak(Me.OnSheetPickerShippingAddressCheck, True)
        Me.OnSheetPickerShippingAddressCheck.Name = "OnSheetPickerShippingAddressCheck"
        Me.OnSheetPickerShippingAddressCheck.TabIndex = 3
        Me.OnSheetPickerShippingAddressCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerBillIdCheck
        '
        Me.OnSheetPickerBillIdCheck.AutoSize = True
        Me.PickerFlowPanel3.SetFlowBreak(Me.OnSheetPickerBillIdCheck, True)
        Me.OnSheetPickerBillIdCheck.Name = "OnSheetPickerBillIdCheck"
        Me.OnSheetPickerBillIdCheck.TabIndex = 1
        Me.OnSheetPickerBillIdCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerBillingTargetCheck
        '
        Me.OnSheetPickerBillingTargetCheck.AutoSize = True
        Me.PickerFlowPanel3.SetFlowBreak(Me.OnSheetPickerBillingTargetCheck, True)
        Me.OnSheetPickerBillingTargetCheck.Location = New System.Drawing.Point(3, 3)
        Me.OnSheetPickerBillingTargetCheck.Name = "OnSheetPickerBillingTargetCheck"
        Me.OnSheetPickerBillingTargetCheck.TabIndex = 0
        Me.OnSheetPickerBillingTargetCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerShippingOptionCheck
        '
        Me.OnSheetPickerShippingOptionCheck.AutoSize = True
        Me.PickerFlowPanel3.SetFlowBreak(Me.OnSheetPickerShippingOptionCheck, True)
        Me.OnSheetPickerShippingOptionCheck.Name = "OnSheetPickerShippingOptionCheck"
        Me.OnSheetPickerShippingOptionCheck.TabIndex = 2
        Me.OnSheetPickerShippingOptionCheck.UseVisualStyleBackColor = True
        '
        'PickerFlowPanel4
        '
        Me.PickerFlowPanel4.Controls.Add(Me.OnSheetPickerProductCheck)
        Me.PickerFlowPanel4.Controls.Add(Me.OnSheetPickerSalesRepCheck)
        Me.PickerFlowPanel4.Controls.Add(Me.OnSheetPickerPaymentTermCheck)
        Me.PickerFlowPanel4.Name = "PickerFlowPanel4"
        Me.PickerFlowPanel4.TabIndex = 0
        '
        'OnSheetPickerProductCheck
        '
        Me.OnSheetPickerProductCheck.AutoSize = True
        Me.PickerFlowPanel4.SetFlowBreak(Me.OnSheetPickerProductCheck, True)
        Me.OnSheetPickerProductCheck.Name = "OnSheetPickerProductCheck"
        Me.OnSheetPickerProductCheck.TabIndex = 2
        Me.OnSheetPickerProductCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerSalesRepCheck
        '
        Me.OnSheetPickerSalesRepCheck.AutoSize = True
        Me.PickerFlowPanel4.SetFlowBreak(Me.OnSheetPickerSalesRepCheck, True)
        Me.OnSheetPickerSalesRepCheck.Location = New System.Drawing.Point(3, 3)
        Me.OnSheetPickerSalesRepCheck.Name = "OnSheetPickerSalesRepCheck"
        Me.OnSheetPickerSalesRepCheck.TabIndex = 0
        Me.OnSheetPickerSalesRepCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerPaymentTermCheck
        '
        Me.OnSheetPickerPaymentTermCheck.AutoSize = True
        Me.PickerFlowPanel4.SetFlowBreak(Me.OnSheetPickerPaymentTermCheck, True)
        Me.OnSheetPickerPaymentTermCheck.Name = "OnSheetPickerPaymentTermCheck"
        Me.OnSheetPickerPaymentTermCheck.TabIndex = 1
        Me.OnSheetPickerPaymentTermCheck.UseVisualStyleBackColor = True
        '
        'OnSheetPickerApplyButton
        '
        Me.OnSheetPickerApplyButton.AutoSize = True
        Me.PickerFlowPanel2.SetFlowBreak(Me.OnSheetPickerApplyButton, True)
        Me.OnSheetPickerApplyButton.Name = "OnSheetPickerApplyButton"
        Me.OnSheetPickerApplyButton.TabIndex = 0
        Me.OnSheetPickerApplyButton.UseVisualStyleBackColor = True
        '
        'PrintTab
        '
        Me.PrintTab.Controls.Add(Me.PrintPrinterComboBox)
        Me.PrintTab.Controls.Add(Me.DefaultPrinterLabel)
        Me.PrintTab.Controls.Add(Me.DbSqlServerGroupBox)
        Me.PrintTab.Controls.Add(Me.PrintApplyButton)
        Me.PrintTab.Controls.Add(Me.PrintShowDialogCheck)
        Me.PrintTab.Controls.Add(Me.PrintOptionsLabel)
        Me.PrintTab.Controls.Add(Me.DefaultQuantityPanel)
        Me.PrintTab.Controls.Add(Me.PrintCopiesBox)
        Me.PrintTab.Name = "PrintTab"
        Me.PrintTab.TabIndex = 6
        Me.PrintTab.UseVisualStyleBackColor = True
        '
        'PrintPrinterComboBox
        '
        Me.PrintPrinterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintPrinterComboBox.FormattingEnabled = True
        Me.PrintPrinterComboBox.Name = "PrintPrinterComboBox"
        Me.PrintPrinterComboBox.TabIndex = 4
        '
        'DefaultPrinterLabel
        '
        Me.DefaultPrinterLabel.AutoSize = True
        Me.DefaultPrinterLabel.Name = "DefaultPrinterLabel"
        Me.DefaultPrinterLabel.TabIndex = 3
        '
        'DbSqlServerGroupBox
        '
        Me.DbSqlServerGroupBox.Controls.Add(Me.PrintAutoPrintCheck)
        Me.DbSqlServerGroupBox.Controls.Add(Me.PrintAutoPrintNewInvoicesCheck)
        Me.DbSqlServerGroupBox.Name = "DbSqlServerGroupBox"
        Me.DbSqlServerGroupBox.TabIndex = 0
        Me.DbSqlServerGroupBox.TabStop = False
        '
        'PrintAutoPrintCheck
        '
        Me.PrintAutoPrintCheck.AutoSize = True
        Me.PrintAutoPrintCheck.Name = "PrintAutoPrintCheck"
        Me.PrintAutoPrintCheck.TabIndex = 0
        Me.PrintAutoPrintCheck.UseVisualStyleBackColor = True
        '
        'PrintAutoPrintNewInvoicesCheck
        '
        Me.PrintAutoPrintNewInvoicesCheck.AutoSize = True
        Me.PrintAutoPrintNewInvoicesCheck.Name = "PrintAutoPrintNewInvoicesCheck"
        Me.PrintAutoPrintNewInvoicesCheck.TabIndex = 1
        Me.PrintAutoPrintNewInvoicesCheck.UseVisualStyleBackColor = True
        '
        'PrintApplyButton
        '
        Me.PrintApplyButton.Name = "PrintApplyButton"
        Me.PrintApplyButton.TabIndex = 5
        Me.PrintApplyButton.UseVisualStyleBackColor = True
        '
        'PrintShowDialogCheck
        '
        Me.PrintShowDialogCheck.AutoSize = True
        Me.PrintShowDialogCheck.Name = "PrintShowDialogCheck"
        Me.PrintShowDialogCheck.TabIndex = 2
        Me.PrintShowDialogCheck.UseVisualStyleBackColor = True
        '
        'PrintOptionsLabel
        '
        Me.PrintOptionsLabel.AutoSize = True
        Me.PrintOptionsLabel.Name = "PrintOptionsLabel"
        Me.PrintOptionsLabel.TabIndex = 0
        '
        'DefaultQuantityPanel
        '
        Me.DefaultQuantityPanel.Controls.Add(Me.PrintSectionLabel)
        Me.DefaultQuantityPanel.Name = "DefaultQuantityPanel"
        Me.DefaultQuantityPanel.TabIndex = 8
        '
        'PrintSectionLabel
        '
        Me.PrintSectionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintSectionLabel.Location = New System.Drawing.Point(0, 0)
        Me.PrintSectionLabel.Name = "PrintSectionLabel"
        Me.PrintSectionLabel.TabIndex = 0
        '
        'PrintCopiesBox
        '
        Me.PrintCopiesBox.HidePromptOnLeave = True
        Me.PrintCopiesBox.Name = "PrintCopiesBox"
        Me.PrintCopiesBox.TabIndex = 1
        Me.PrintCopiesBox.ValidatingType = GetType(Integer)
        '
        'FormsTabPage
        '
        Me.FormsTabPage.Controls.Add(Me.SavingOptionsPanel)
        Me.FormsTabPage.Controls.Add(Me.ShowInvoiceRibbonCheck)
        Me.FormsTabPage.Controls.Add(Me.ShowOrHideRibbonLabel)
        Me.FormsTabPage.Controls.Add(Me.ResetFormPropertiesButton)
        Me.FormsTabPage.Name = "FormsTabPage"
        Me.FormsTabPage.TabIndex = 7
        Me.FormsTabPage.UseVisualStyleBackColor = True
        '
        'SavingOptionsPanel
        '
        Me.SavingOptionsPanel.Controls.Add(Me.SavingOptionsCaption)
        Me.SavingOptionsPanel.Name = "SavingOptionsPanel"
        Me.SavingOptionsPanel.TabIndex = 0
        '
        'SavingOptionsCaption
        '
        Me.SavingOptionsCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SavingOptionsCaption.Location = New System.Drawing.Point(0, 0)
        Me.SavingOptionsCaption.Name = "SavingOptionsCaption"
        Me.SavingOptionsCaption.TabIndex = 0
        '
        'ShowInvoiceRibbonCheck
        '
        Me.ShowInvoiceRibbonCheck.AutoSize = True
        Me.ShowInvoiceRibbonCheck.Name = "ShowInvoiceRibbonCheck"
        Me.ShowInvoiceRibbonCheck.TabIndex = 2
        Me.ShowInvoiceRibbonCheck.UseVisualStyleBackColor = True
        '
        'ShowOrHideRibbonLabel
        '
        Me.ShowOrHideRibbonLabel.Name = "ShowOrHideRibbonLabel"
        Me.ShowOrHideRibbonLabel.TabIndex = 1
        '
        'ResetFormPropertiesButton
        '
        Me.ResetFormPropertiesButton.Name = "ResetFormPropertiesButton"
        Me.ResetFormPropertiesButton.TabIndex = 0
        Me.ResetFormPropertiesButton.UseVisualStyleBackColor = True
        '
        'EmailTabPage
        '
        Me.EmailTabPage.Controls.Add(Me.EmailApplyButton)
        Me.EmailTabPage.Controls.Add(Me.EmailHeaderCaption)
        Me.EmailTabPage.Controls.Add(Me.SendEmailOptionsGroup)
        Me.EmailTabPage.Controls.Add(Me.SendEmailRadio)
        Me.EmailTabPage.Controls.Add(Me.ExtractOnlyOptionsGroup)
        Me.EmailTabPage.Controls.Add(Me.ExtractOnlyRadio)
        Me.EmailTabPage.Name = "EmailTabPage"
        Me.EmailTabPage.TabIndex = 8
        Me.EmailTabPage.UseVisualStyleBackColor = True
        '
        'EmailApplyButton
        '
        Me.EmailApplyButton.Name = "EmailApplyButton"
        Me.EmailApplyButton.TabIndex = 0
        Me.EmailApplyButton.UseVisualStyleBackColor = True
        '
        'EmailHeaderCaption
        '
        Me.EmailHeaderCaption.AutoSize = True
        Me.EmailHeaderCaption.Name = "EmailHeaderCaption"
        Me.EmailHeaderCaption.TabIndex = 0
        '
        'SendEmailOptionsGroup
        '
        Me.SendEmailOptionsGroup.Controls.Add(Me.PickerGroupBox8)
        Me.SendEmailOptionsGroup.Controls.Add(Me.EmailServerGroup)
        Me.SendEmailOptionsGroup.Controls.Add(Me.PickerGroupBox11)
        Me.SendEmailOptionsGroup.Name = "SendEmailOptionsGroup"
        Me.SendEmailOptionsGroup.TabIndex = 3
        Me.SendEmailOptionsGroup.TabStop = False
        '
        'PickerGroupBox8
        '
        Me.PickerGroupBox8.Controls.Add(Me.EmailSubjectCaption)
        Me.PickerGroupBox8.Controls.Add(Me.StatementSubjectLabel)
        Me.PickerGroupBox8.Controls.Add(Me.EmailBccCaption)
        Me.PickerGroupBox8.Controls.Add(Me.EmailBccBox)
        Me.PickerGroupBox8.Controls.Add(Me.RequestReceiptCheckBox)
        Me.PickerGroupBox8.Controls.Add(Me.EmailFromBox)
        Me.PickerGroupBox8.Controls.Add(Me.SendTestEmailButton)
        Me.PickerGroupBox8.Controls.Add(Me.EmailFormatCombo)
        Me.PickerGroupBox8.Name = "PickerGroupBox8"
        Me.PickerGroupBox8.TabStop = False
        '
        'EmailSubjectCaption
        '
        Me.EmailSubjectCaption.AutoSize = True
        Me.EmailSubjectCaption.Name = "EmailSubjectCaption"
        '
        'StatementSubjectLabel
        '
        Me.StatementSubjectLabel.AutoSize = True
        Me.StatementSubjectLabel.Name = "StatementSubjectLabel"
        Me.StatementSubjectLabel.TabIndex = 2
        '
        'EmailBccCaption
        '
        Me.EmailBccCaption.AutoSize = True
        Me.EmailBccCaption.Name = "EmailBccCaption"
        '
        'EmailBccBox
        '
        Me.EmailBccBox.Name = "EmailBccBox"
        Me.EmailBccBox.TabIndex = 3
        '
        'RequestReceiptCheckBox
        '
        Me.RequestReceiptCheckBox.AutoSize = True
        Me.RequestReceiptCheckBox.Name = "RequestReceiptCheckBox"
        Me.RequestReceiptCheckBox.TabIndex = 2
        Me.RequestReceiptCheckBox.UseVisualStyleBackColor = True
        '
        'EmailFromBox
        '
        Me.EmailFromBox.Name = "EmailFromBox"
        Me.EmailFromBox.TabIndex = 0
        '
        'SendTestEmailButton
        '
        Me.SendTestEmailButton.Name = "SendTestEmailButton"
        Me.SendTestEmailButton.TabIndex = 4
        Me.SendTestEmailButton.UseVisualStyleBackColor = True
        '
        'EmailFormatCombo
        '
        Me.EmailFormatCombo.FormattingEnabled = True
        Me.EmailFormatCombo.Name = "EmailFormatCombo"
        Me.EmailFormatCombo.TabIndex = 1
        '
        'EmailServerGroup
        '
        Me.EmailServerGroup.Controls.Add(Me.EmailUserNameBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailPresetComboBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailPortCaption)
        Me.EmailServerGroup.Controls.Add(Me.PrintCaption)
        Me.EmailServerGroup.Controls.Add(Me.EmailPortBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailPasswordBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailServerCaption)
        Me.EmailServerGroup.Controls.Add(Me.EmailSmtpServerBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailSslCheckBox)
        Me.EmailServerGroup.Controls.Add(Me.EmailDetailCaption)
        Me.EmailServerGroup.Controls.Add(Me.EmailAccountCaption)
        Me.EmailServerGroup.Name = "EmailServerGroup"
        Me.EmailServerGroup.TabIndex = 0
        Me.EmailServerGroup.TabStop = False
        '
        'EmailUserNameBox
        '
        Me.EmailUserNameBox.Name = "EmailUserNameBox"
        Me.EmailUserNameBox.TabIndex = 4
        '
        'EmailPresetComboBox
        '
        Me.EmailPresetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EmailPresetComboBox.FormattingEnabled = True
        Me.EmailPresetComboBox.Name = "EmailPresetComboBox"
        Me.EmailPresetComboBox.TabIndex = 3
        '
        'EmailPortCaption
        '
        Me.EmailPortCaption.AutoSize = True
        Me.EmailPortCaption.Name = "EmailPortCaption"
        Me.EmailPortCaption.TabIndex = 4
        '
        'PrintCaption
        '
        Me.PrintCaption.AutoSize = True
        Me.PrintCaption.Name = "PrintCaption"
        Me.PrintCaption.TabIndex = 0
        '
        'EmailPortBox
        '
        Me.EmailPortBox.Name = "EmailPortBox"
        Me.EmailPortBox.TabIndex = 1
        '
        'EmailPasswordBox
        '
        Me.EmailPasswordBox.Name = "EmailPasswordBox"
        Me.EmailPasswordBox.TabIndex = 5
        '
        'EmailServerCaption
        '
        Me.EmailServerCaption.AutoSize = True
        Me.EmailServerCaption.Name = "EmailServerCaption"
        Me.EmailServerCaption.TabIndex = 1
        '
        'EmailSmtpServerBox
        '
        Me.EmailSmtpServerBox.Name = "EmailSmtpServerBox"
        Me.EmailSmtpServerBox.TabIndex = 0
        '
        'EmailSslCheckBox
        '
        Me.EmailSslCheckBox.AutoSize = True
        Me.EmailSslCheckBox.Name = "EmailSslCheckBox"
        Me.EmailSslCheckBox.TabIndex = 6
        Me.EmailSslCheckBox.UseVisualStyleBackColor = True
        '
        'EmailDetailCaption
        '
        Me.EmailDetailCaption.AutoSize = True
        Me.EmailDetailCaption.Name = "EmailDetailCaption"
        Me.EmailDetailCaption.TabIndex = 2
        '
        'EmailAccountCaption
        '
        Me.EmailAccountCaption.AutoSize = True
        Me.EmailAccountCaption.Name = "EmailAccountCaption"
        Me.EmailAccountCaption.TabIndex = 5
        '
        'PickerGroupBox11
        '
        Me.PickerGroupBox11.Controls.Add(Me.TemplateTablePanel)
        Me.PickerGroupBox11.Name = "PickerGroupBox11"
        Me.PickerGroupBox11.TabStop = False
        '
        'TemplateTablePanel
        '
        Me.TemplateTablePanel.ColumnCount = 3
        Me.TemplateTablePanel.Controls.Add(Me.QuoteLabel, 1, 0)
        Me.TemplateTablePanel.Controls.Add(Me.PurchaseOrderLabel, 2, 0)
        Me.TemplateTablePanel.Controls.Add(Me.AgingReportLabel, 0, 1)
        Me.TemplateTablePanel.Controls.Add(Me.EmailInvoiceSubjectBox, 1, 1)
        Me.TemplateTablePanel.Controls.Add(Me.InvoiceTemplateButton, 2, 1)
        Me.TemplateTablePanel.Controls.Add(Me.StatementReportLabel, 0, 2)
        Me.TemplateTablePanel.Controls.Add(Me.EmailQuoteSubjectBox, 1, 2)
        Me.TemplateTablePanel.Controls.Add(Me.QuoteTemplateButton, 2, 2)
        Me.TemplateTablePanel.Controls.Add(Me.SectionLabel52, 0, 3)
        Me.TemplateTablePanel.Controls.Add(Me.EmailPurchaseOrderSubjectBox, 1, 3)
        Me.TemplateTablePanel.Controls.Add(Me.PurchaseOrderTemplateButton, 2, 3)
        Me.TemplateTablePanel.Controls.Add(Me.ReportSubjectLabel, 0, 4)
        Me.TemplateTablePanel.Controls.Add(Me.AgingSubjectBox, 1, 4)
        Me.TemplateTablePanel.Controls.Add(Me.AgingReportTemplateButton, 2, 4)
        Me.TemplateTablePanel.Controls.Add(Me.AgingSubjectLabel, 0, 5)
        Me.TemplateTablePanel.Controls.Add(Me.StatementSubjectBox, 1, 5)
        Me.TemplateTablePanel.Controls.Add(Me.StatementTemplateButton, 2, 5)
        Me.TemplateTablePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TemplateTablePanel.Name = "TemplateTablePanel"
        Me.TemplateTablePanel.RowCount = 6
        Me.TemplateTablePanel.TabIndex = 0
        '
        'QuoteLabel
        '
        Me.QuoteLabel.AutoSize = True
        Me.QuoteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuoteLabel.Name = "QuoteLabel"
        Me.QuoteLabel.TabIndex = 0
        '
        'PurchaseOrderLabel
        '
        Me.PurchaseOrderLabel.AutoSize = True
        Me.PurchaseOrderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PurchaseOrderLabel.Name = "PurchaseOrderLabel"
        Me.PurchaseOrderLabel.TabIndex = 1
        '
        'AgingReportLabel
        '
        Me.AgingReportLabel.AutoSize = True
        Me.AgingReportLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AgingReportLabel.Name = "AgingReportLabel"
        Me.AgingReportLabel.TabIndex = 2
        '
        'EmailInvoiceSubjectBox
        '
        Me.EmailInvoiceSubjectBox.Name = "EmailInvoiceSubjectBox"
        Me.EmailInvoiceSubjectBox.TabIndex = 0
        '
        'InvoiceTemplateButton
        '
        Me.InvoiceTemplateButton.Name = "InvoiceTemplateButton"
        Me.InvoiceTemplateButton.TabIndex = 1
        Me.InvoiceTemplateButton.UseVisualStyleBackColor = True
        '
        'StatementReportLabel
        '
        Me.StatementReportLabel.AutoSize = True
        Me.StatementReportLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatementReportLabel.Name = "StatementReportLabel"
        Me.StatementReportLabel.TabIndex = 3
        '
        'EmailQuoteSubjectBox
        '
        Me.EmailQuoteSubjectBox.Name = "EmailQuoteSubjectBox"
        Me.EmailQuoteSubjectBox.TabIndex = 2
        '
        'QuoteTemplateButton
        '
        Me.QuoteTemplateButton.Name = "QuoteTemplateButton"
        Me.QuoteTemplateButton.TabIndex = 3
        Me.QuoteTemplateButton.UseVisualStyleBackColor = True
        '
        'SectionLabel52
        '
        Me.SectionLabel52.AutoSize = True
        Me.SectionLabel52.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionLabel52.Name = "SectionLabel52"
        '
        'EmailPurchaseOrderSubjectBox
        '
        Me.EmailPurchaseOrderSubjectBox.Name = "EmailPurchaseOrderSubjectBox"
        Me.EmailPurchaseOrderSubjectBox.TabIndex = 4
        '
        'PurchaseOrderTemplateButton
        '
        Me.PurchaseOrderTemplateButton.Name = "PurchaseOrderTemplateButton"
        Me.PurchaseOrderTemplateButton.TabIndex = 5
        Me.PurchaseOrderTemplateButton.UseVisualStyleBackColor = True
        '
        'ReportSubjectLabel
        '
        Me.ReportSubjectLabel.AutoSize = True
        Me.ReportSubjectLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportSubjectLabel.Name = "ReportSubjectLabel"
        '
        'AgingSubjectBox
        '
        Me.AgingSubjectBox.Name = "AgingSubjectBox"
        Me.AgingSubjectBox.TabIndex = 6
        '
        'AgingReportTemplateButton
        '
        Me.AgingReportTemplateButton.Name = "AgingReportTemplateButton"
        Me.AgingReportTemplateButton.TabIndex = 7
        Me.AgingReportTemplateButton.UseVisualStyleBackColor = True
        '
        'AgingSubjectLabel
        '
        Me.AgingSubjectLabel.AutoSize = True
        Me.AgingSubjectLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AgingSubjectLabel.Name = "AgingSubjectLabel"
        '
        'StatementSubjectBox
        '
        Me.StatementSubjectBox.Name = "StatementSubjectBox"
        Me.StatementSubjectBox.TabIndex = 8
        '
        'StatementTemplateButton
        '
        Me.StatementTemplateButton.Name = "StatementTemplateButton"
        Me.StatementTemplateButton.UseVisualStyleBackColor = True
        '
        'SendEmailRadio
        '
        Me.SendEmailRadio.AutoSize = True
        Me.SendEmailRadio.Name = "SendEmailRadio"
        Me.SendEmailRadio.TabIndex = 1
        Me.SendEmailRadio.UseVisualStyleBackColor = True
        '
        'ExtractOnlyOptionsGroup
        '
        Me.ExtractOnlyOptionsGroup.Controls.Add(Me.ExtractProtectCheckBox)
        Me.ExtractOnlyOptionsGroup.Controls.Add(Me.RemoveInvoiceRowColCheckBox)
        Me.ExtractOnlyOptionsGroup.Controls.Add(Me.ExtractProtectPasswordBox)
        Me.ExtractOnlyOptionsGroup.Name = "ExtractOnlyOptionsGroup"
        Me.ExtractOnlyOptionsGroup.TabIndex = 3
        Me.ExtractOnlyOptionsGroup.TabStop = False
        '
        'ExtractProtectCheckBox
        '
        Me.ExtractProtectCheckBox.AutoSize = True
        Me.ExtractProtectCheckBox.Name = "ExtractProtectCheckBox"
        Me.ExtractProtectCheckBox.TabIndex = 2
        Me.ExtractProtectCheckBox.UseVisualStyleBackColor = True
        '
        'RemoveInvoiceRowColCheckBox
        '
        Me.RemoveInvoiceRowColCheckBox.AutoSize = True
        Me.RemoveInvoiceRowColCheckBox.Name = "RemoveInvoiceRowColCheckBox"
        Me.RemoveInvoiceRowColCheckBox.TabIndex = 0
        Me.RemoveInvoiceRowColCheckBox.UseVisualStyleBackColor = True
        '
        'ExtractProtectPasswordBox
        '
        Me.ExtractProtectPasswordBox.Name = "ExtractProtectPasswordBox"
        Me.ExtractProtectPasswordBox.TabIndex = 3
        '
        'ExtractOnlyRadio
        '
        Me.ExtractOnlyRadio.AutoSize = True
        Me.ExtractOnlyRadio.Checked = True
        Me.ExtractOnlyRadio.Name = "ExtractOnlyRadio"
        Me.ExtractOnlyRadio.TabIndex = 0
        Me.ExtractOnlyRadio.TabStop = True
        Me.ExtractOnlyRadio.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.TabIndex = 0
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'AllowIncompleteLineCheck
        '
        Me.AllowIncompleteLineCheck.AutoSize = True
        Me.AllowIncompleteLineCheck.Name = "AllowIncompleteLineCheck"
        Me.AllowIncompleteLineCheck.TabIndex = 6
        Me.AllowIncompleteLineCheck.UseVisualStyleBackColor = True
        Me.AllowIncompleteLineCheck.Visible = False
        '
        'AllowZeroLineTotalCheck
        '
        Me.AllowZeroLineTotalCheck.AutoSize = True
        Me.AllowZeroLineTotalCheck.Name = "AllowZeroLineTotalCheck"
        Me.AllowZeroLineTotalCheck.TabIndex = 1
        Me.AllowZeroLineTotalCheck.UseVisualStyleBackColor = True
        Me.AllowZeroLineTotalCheck.Visible = False
        '
        'OptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.AllowIncompleteLineCheck)
        Me.Controls.Add(Me.AllowZeroLineTotalCheck)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.MainTabControl.ResumeLayout(False)
        Me.TemplateTab.ResumeLayout(False)
        Me.SavingGroup.ResumeLayout(False)
        Me.SavingGroup.PerformLayout()
        Me.InvoiceGroup.ResumeLayout(False)
        Me.ClosingOptionsGroup.ResumeLayout(False)
        Me.ClosingOptionsGroup.PerformLayout()
        Me.ProtectionOptionsGroup.ResumeLayout(False)
        Me.ProtectionOptionsGroup.PerformLayout()
        Me.TaxTab.ResumeLayout(False)
        Me.TemplateFlowPanel.ResumeLayout(False)
        Me.TemplateFlowPanel.PerformLayout()
        Me.TaxTypeGroup.ResumeLayout(False)
        Me.TaxTypeGroup.PerformLayout()
        Me.TemplatePanel.ResumeLayout(False)
        Me.TemplatePanel.PerformLayout()
        Me.MiscTab.ResumeLayout(False)
        Me.MiscTab.PerformLayout()
        Me.PrintOptionsPanel.ResumeLayout(False)
        Me.DatabaseTab.ResumeLayout(False)
        Me.DatabaseTab.PerformLayout()
        Me.ServerSettingsPanel.ResumeLayout(False)
        Me.DatabaseConnectionTabs.ResumeLayout(False)
        Me.DbAccessTabPage.ResumeLayout(False)
        Me.DbAccessTabPage.PerformLayout()
        Me.DatabaseSettingsPanel.ResumeLayout(False)
        Me.DbSqlServerTabPage.ResumeLayout(False)
        Me.LayoutPanel1.ResumeLayout(False)
        Me.LayoutPanel1.PerformLayout()
        Me.DatabaseOptionsTabs.ResumeLayout(False)
        Me.DatabaseRulesTab.ResumeLayout(False)
        Me.LayoutPanel2.ResumeLayout(False)
        Me.LayoutPanel2.PerformLayout()
        Me.DatabaseToolsTab.ResumeLayout(False)
        Me.DatabaseToolsTab.PerformLayout()
        Me.LookupTab.ResumeLayout(False)
        Me.PickerGroupBox9.ResumeLayout(False)
        Me.PickerFlowPanel1.ResumeLayout(False)
        Me.PickerFlowPanel1.PerformLayout()
        Me.PickerGroupBox10.ResumeLayout(False)
        Me.PickerFlowPanel2.ResumeLayout(False)
        Me.PickerFlowPanel2.PerformLayout()
        Me.PickerFlowPanel3.ResumeLayout(False)
        Me.PickerFlowPanel3.PerformLayout()
        Me.PickerFlowPanel4.ResumeLayout(False)
        Me.PickerFlowPanel4.PerformLayout()
        Me.PrintTab.ResumeLayout(False)
        Me.PrintTab.PerformLayout()
        Me.DbSqlServerGroupBox.ResumeLayout(False)
        Me.DbSqlServerGroupBox.PerformLayout()
        Me.DefaultQuantityPanel.ResumeLayout(False)
        Me.FormsTabPage.ResumeLayout(False)
        Me.FormsTabPage.PerformLayout()
        Me.SavingOptionsPanel.ResumeLayout(False)
        Me.EmailTabPage.ResumeLayout(False)
        Me.EmailTabPage.PerformLayout()
        Me.SendEmailOptionsGroup.ResumeLayout(False)
        Me.PickerGroupBox8.ResumeLayout(False)
        Me.PickerGroupBox8.PerformLayout()
        Me.EmailServerGroup.ResumeLayout(False)
        Me.EmailServerGroup.PerformLayout()
        Me.PickerGroupBox11.ResumeLayout(False)
        Me.TemplateTablePanel.ResumeLayout(False)
        Me.TemplateTablePanel.PerformLayout()
        Me.ExtractOnlyOptionsGroup.ResumeLayout(False)
        Me.ExtractOnlyOptionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
