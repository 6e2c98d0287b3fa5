Partial Class OptionsForm
    Inherits MainForm2

    Friend WithEvents MiscEditShipOptionButton As System.Windows.Forms.Button
    Friend WithEvents MiscEditCustomerCategoryButton As System.Windows.Forms.Button
    Friend WithEvents MiscEditProductCategoryButton As System.Windows.Forms.Button
    Friend WithEvents MiscEditSalesRepButton As System.Windows.Forms.Button
    Friend WithEvents MiscApplyButton As System.Windows.Forms.Button
    Friend WithEvents CellLookupHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents CellLookupInvoiceIdCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CellLookupCustomerIdCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CellLookupProductIdCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CellLookupApplyButton As System.Windows.Forms.Button
    Friend WithEvents PrintSectionLabel As System.Windows.Forms.Label
    Friend WithEvents PrintAutoPrintCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PrintAutoPrintNewInvoicesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PrintOptionsLabel As System.Windows.Forms.Label
    Friend WithEvents PrintShowDialogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DefaultPrinterLabel As System.Windows.Forms.Label
    Friend WithEvents PrintPrinterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrintApplyButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseConnectionTabs As System.Windows.Forms.TabControl
    Friend WithEvents DbAccessTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DbAccessCreateButton As System.Windows.Forms.Button
    Friend WithEvents DbAccessOpenButton As System.Windows.Forms.Button
    Friend WithEvents DbSqlServerTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DbSqlServerLabel16 As System.Windows.Forms.Label
    Friend WithEvents DbSqlServerLabel15 As System.Windows.Forms.Label
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents DbSqlServerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DbServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents DbServerNamesComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DbDatabaseNameComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DbDatabaseNameLabel As System.Windows.Forms.Label
    Friend WithEvents DbSqlRefreshButton As System.Windows.Forms.Button
    Friend WithEvents DbSqlConnectButton As System.Windows.Forms.Button
    Friend WithEvents DbSqlLabel26 As System.Windows.Forms.Label
    Friend WithEvents DbSqlLabel25 As System.Windows.Forms.Label
    Friend WithEvents DbSqlLabel8 As System.Windows.Forms.Label
End Class
