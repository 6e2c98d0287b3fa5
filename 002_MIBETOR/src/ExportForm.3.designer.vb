Partial Class ExportForm
    Inherits MainForm2

    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents SalesTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomerTab As System.Windows.Forms.TabPage
    Friend WithEvents ProductTab As System.Windows.Forms.TabPage
    Friend WithEvents SalesRepTab As System.Windows.Forms.TabPage
    Friend WithEvents AgingTab As System.Windows.Forms.TabPage
    Friend WithEvents PaymentTab As System.Windows.Forms.TabPage
    Friend WithEvents GenerateButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents SalesPeriodGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SalesYearToDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SalesDateRangeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SalesAnnualRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SalesAnnualLabel2 As System.Windows.Forms.Label
    Friend WithEvents SalesDateToLabel As System.Windows.Forms.Label
    Friend WithEvents SalesDateFromLabel As System.Windows.Forms.Label
    Friend WithEvents DetailGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerCodeLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNameLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerAddressLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerPhoneLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerClearButton As System.Windows.Forms.Button
    Friend WithEvents CustomerSelectButton As System.Windows.Forms.Button
    Friend WithEvents CustomerSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerFilterLabel As System.Windows.Forms.Label
    Friend WithEvents ProductGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ProductClearButton As System.Windows.Forms.Button
    Friend WithEvents ProductSelectButton As System.Windows.Forms.Button
    Friend WithEvents ProductCodeLabel As System.Windows.Forms.Label
    Friend WithEvents ProductNameLabel As System.Windows.Forms.Label
    Friend WithEvents SalesAnnualLabel1 As System.Windows.Forms.Label
    Friend WithEvents SalesRepGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SalesRepNameLabel As System.Windows.Forms.Label
    Friend WithEvents ExcludeEmptyDescriptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExcludeEmptyIdCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ProductDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ProductIdLabel As System.Windows.Forms.Label
    Friend WithEvents SalesRepFilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SalesRepIdLabel As System.Windows.Forms.Label
    Friend WithEvents SalesRepClearButton As System.Windows.Forms.Button
End Class
