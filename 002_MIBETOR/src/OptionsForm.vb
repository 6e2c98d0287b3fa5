<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class OptionsForm
    Inherits MainForm2

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any handler declared with a Handles clause on
    ''' one of them is attached when the field is assigned. It is detached when the field is
    ''' replaced or set to Nothing, so reassigning a control field silently moves its handlers to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpTemplate As TabPage
    Friend WithEvents tpTax As TabPage
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdHelp As Button
    Friend WithEvents tpMisc As TabPage
    Friend WithEvents tpDatabase As TabPage
    Friend WithEvents tpLookup As TabPage
    Friend WithEvents tpPrint As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkSavingInvoicePromptPayment As CheckBox
    Friend WithEvents chkSavingInvoiceAllowZeroLineTotal As CheckBox
    Friend WithEvents chkSavingInvoiceZIPInSeparateCell As CheckBox
    Friend WithEvents chkSavingInvoiceDisallowNegativeStock As CheckBox
    Friend WithEvents chkSavingInvoiceClearWorksheet As CheckBox
    Friend WithEvents chkSavingInvoiceAllowIncompleteLine As CheckBox
    Friend WithEvents chkSavingInvoiceUpdateCustomer As CheckBox
    Friend WithEvents cmdTemplateApply As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox4 As GroupBox
    ''' <summary>
    ''' RadioButtons with AutoCheck clear each other only within the same parent container. Moving
    ''' one of these tax-type options to a different panel or group would let two of them be checked
    ''' at once.
    ''' </summary>
    Friend WithEvents optTaxType2 As RadioButton
    Friend WithEvents optTaxType1 As RadioButton
    Friend WithEvents optTaxType0 As RadioButton
    Friend WithEvents lblTaxNameLabel2 As Label
    Friend WithEvents lblTaxNameLabel1 As Label
    Friend WithEvents txtTaxName1 As TextBox
    Friend WithEvents txtTaxName2 As TextBox
    Friend WithEvents lblTaxRateLabel1 As Label
    Friend WithEvents lblTaxRateLabel2 As Label
    Friend WithEvents txtTaxRate1 As TextBox
    Friend WithEvents txtTaxRate2 As TextBox
    Friend WithEvents chkTaxIncludingShippingCost As CheckBox
    Friend WithEvents chkTax2AppliedTo1 As CheckBox
    Friend WithEvents chkTaxRateCanBeZero As CheckBox
    Friend WithEvents cmdTaxApply As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents cboDefaultPaymentType As ComboBox
    Friend WithEvents cboDefaultShipOption As ComboBox
    Friend WithEvents cboDefaultCustomerCategory As ComboBox
    Friend WithEvents cboDefaultProductCategory As ComboBox
    Friend WithEvents cboDefaultSalesRepName As ComboBox
    Friend WithEvents cmdMiscEditPaymentType As Button
    Friend WithEvents cmdMiscEditShipOption As Button
    Friend WithEvents cmdMiscEditCustomerCategory As Button
    Friend WithEvents cmdMiscEditProductCategory As Button
    Friend WithEvents cmdMiscEditSalesRepName As Button
    Friend WithEvents cmdMiscApply As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents chkInCellLookupInvoiceID As CheckBox
    Friend WithEvents chkInCellLookupCustomerID As CheckBox
    Friend WithEvents chkInCellLookupProductID As CheckBox
    Friend WithEvents cmdInCellLookupApply As Button
    Friend WithEvents Label31 As Label
    Friend WithEvents chkPrintAutoPrint As CheckBox
    Friend WithEvents chkPrintAutoPrintForNewInvoicesOnly As CheckBox
    Friend WithEvents Label32 As Label
    Friend WithEvents chkPrintShowDialog As CheckBox
    Friend WithEvents lblDefaultPrinter As Label
    Friend WithEvents cboPrintChoosePrinter As ComboBox
    Friend WithEvents cmdPrintApply As Button
    ''' <summary>
    ''' This is a TabControl nested inside a tab page. Its pages are selected independently of
    ''' TabControl1, so selecting tpDatabase does not decide which connection page is shown.
    ''' </summary>
    Friend WithEvents tabDatabaseConnection As TabControl
    Friend WithEvents tpDBAccess As TabPage
    Friend WithEvents cmdDBAccessCreate As Button
    Friend WithEvents cmdDBAccessOpen As Button
    Friend WithEvents tpDBSQLServer As TabPage
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboDBServerNames As ComboBox
    Friend WithEvents cboDBDatabaseName As ComboBox
    Friend WithEvents Label34 As Label
    Friend WithEvents cmdDBSQLRefresh As Button
    Friend WithEvents cmdDBSQLConnect As Button
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label35 As Label
    ''' <summary>
    ''' This is a MaskedTextBox, not a TextBox. Whether Text includes prompt and literal characters
    ''' depends on its TextMaskFormat, so any code that reads a copy count from Text depends on that
    ''' setting.
    ''' </summary>
    Friend WithEvents txtPrintNumberOfCopies As MaskedTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents txtDBAccess As TextBox
    Friend WithEvents txtDBSQLSQLActiveDatabase As TextBox
    Friend WithEvents txtDBSQLActiveServer As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents chkSetDefaultQuantity As CheckBox
    Friend WithEvents tpForms As TabPage
    Friend WithEvents cmdResetFormProperties As Button
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Label30 As Label
    Friend WithEvents tpEmail As TabPage
    ''' <summary>
    ''' This is a MaskedTextBox, so its mask and password character settings decide what the user
    ''' can type and see. The same applies to txtTemplatePassword.
    ''' </summary>
    Friend WithEvents txtExtractingProtectPwd As MaskedTextBox
    Friend WithEvents chkExtractingProtect As CheckBox
    Friend WithEvents chkExtractingInvoiceRemoveRowCol As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    ''' <summary>
    ''' These three close options are RadioButtons, so keeping them in one container is what keeps
    ''' exactly one close behaviour selected.
    ''' </summary>
    Friend WithEvents optBeforeClosingPromptForSaving As RadioButton
    Friend WithEvents optBeforeClosingSaveChanges As RadioButton
    Friend WithEvents optBeforeClosingDiscardChanges As RadioButton
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents optProtectionIgnore As RadioButton
    Friend WithEvents optProtectionAutoProtect As RadioButton
    Friend WithEvents optProtectionWarning As RadioButton
    Friend WithEvents cmdEmailApply As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtEmailInvoiceSubject As TextBox
    Friend WithEvents txtEmailFrom As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtEmailPassword As TextBox
    Friend WithEvents txtEmailUserName As TextBox
    Friend WithEvents txtEmailPort As TextBox
    Friend WithEvents txtEmailSmtpServer As TextBox
    Friend WithEvents chkEmailSSL As CheckBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents cmdEmailSendTestEmail As Button
    Friend WithEvents chkEmailRequestReceipt As CheckBox
    Friend WithEvents Label40 As Label
    Friend WithEvents txtEmailBCC As TextBox
    ''' <summary>
    ''' Send and extract-only are RadioButtons, so they exclude each other only while they share a
    ''' parent container.
    ''' </summary>
    Friend WithEvents optEmailSendEmail As RadioButton
    Friend WithEvents optEmailExtractOnly As RadioButton
    Friend WithEvents cboEmailPresetSettings As ComboBox
    Friend WithEvents grpEmailOptionsExtractOnlyOptions As GroupBox
    Friend WithEvents grpEmailOptionsSendEmailOptions As GroupBox
    Friend WithEvents chkSavingInvoiceIncludeTimeWithDate As CheckBox
    Friend WithEvents chkDBServerRememberLogin As CheckBox
    Friend WithEvents txtDBServerLoginPassword As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents txtDBServerLoginName As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboDBServerAuthentication As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkDBServerCreateNewDatabase As CheckBox
    Friend WithEvents txtTemplatePassword As MaskedTextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents chkShowInvoiceRibbon As CheckBox
    Friend WithEvents lblShowOrHideRibbonLabel As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents txtEmailQuoteSubject As TextBox
    ''' <summary>
    ''' This is a second nested TabControl, separate from tabDatabaseConnection. Each keeps its own
    ''' selected page.
    ''' </summary>
    Friend WithEvents tabDatabaseOptions As TabControl
    Friend WithEvents tpDatabaseRules As TabPage
    Friend WithEvents txtIDValueQuote As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtIDFormatQuote As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtIDDigitsInID As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents cmdIDApply As Button
    Friend WithEvents txtIDFormatCustomer As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtIDValueCustomer As TextBox
    Friend WithEvents txtIDValueInvoice As TextBox
    Friend WithEvents txtIDFormatProduct As TextBox
    Friend WithEvents txtIDFormatInvoice As TextBox
    Friend WithEvents txtIDValueProduct As TextBox
    Friend WithEvents tpDatabaseTools As TabPage
    Friend WithEvents Label51 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents cmdDatabaseRecalculateData As Button
    Friend WithEvents cmdDatabaseArchiveData As Button
    Friend WithEvents cmdDatabaseBackupScheduler As Button
    Friend WithEvents txtIDValuePurchaseOrder As TextBox
    Friend WithEvents txtIDFormatPurchaseOrder As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents txtEmailPurchaseOrderSubject As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Label53 As Label
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents chkOnSheetPickerBillingTarget As CheckBox
    Friend WithEvents chkOnSheetPickerBillID As CheckBox
    Friend WithEvents chkOnSheetPickerShippingOption As CheckBox
    Friend WithEvents chkOnSheetPickerShippingAddress As CheckBox
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents chkOnSheetPickerSalesRep As CheckBox
    Friend WithEvents chkOnSheetPickerPaymentTerm As CheckBox
    Friend WithEvents chkOnSheetPickerProduct As CheckBox
    Friend WithEvents cmdOnSheetPickerApply As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents cboEmailFormat As ComboBox
    Friend WithEvents Label54 As Label
    Friend WithEvents txtEmailStatementReportSubject As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents txtEmailAgingReportSubject As TextBox
    Friend WithEvents Label55 As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Label57 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents cmdEmailTemplateInvoice As Button
    Friend WithEvents cmdEmailTemplateQuote As Button
    Friend WithEvents cmdEmailTemplatePO As Button
    Friend WithEvents cmdEmailTemplateAgingReport As Button
    Friend WithEvents cmdEmailTemplateStatementReport As Button
    Friend WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents chkApplyInvoiceTotalCurrencyFormat As CheckBox
    Friend WithEvents cmdCompactDatabase As Button

    ''' <summary>
    ''' This field is Nothing until it is assigned.
    ''' </summary>
    Private _connectionKey As String
    Private _settings As ColumnMetadataImporter
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned.
    ''' </summary>
    Private _formId As Integer
    ''' <summary>
    ''' The array is Nothing until it is assigned, so indexing it or reading Length before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private _pageEntries As ConfigSection()
End Class
