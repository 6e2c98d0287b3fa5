Partial Class OptionsForm
#Region "Windows Form Designer generated code "
    Inherits MainForm2
    Friend WithEvents PrintCopiesCaption As System.Windows.Forms.Label
    Friend WithEvents PrintCopiesBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CopiesCaption As System.Windows.Forms.Label
    Friend WithEvents PrintOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents ServerSettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents DatabaseSettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents DatabaseAccessBox As System.Windows.Forms.TextBox
    Friend WithEvents ActiveDatabaseNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ActiveServerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ActiveDatabaseCaption As System.Windows.Forms.Label
    Friend WithEvents ActiveServerCaption As System.Windows.Forms.Label
    Friend WithEvents DefaultQuantityPanel As System.Windows.Forms.Panel
    Friend WithEvents DefaultQuantityCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FormsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ResetFormPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents SavingOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents SavingOptionsCaption As System.Windows.Forms.Label
    Friend WithEvents EmailTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ExtractProtectPasswordBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ExtractProtectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RemoveInvoiceRowColCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ClosingOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ClosingPromptRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClosingSaveRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClosingDiscardRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ProtectionOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ProtectionIgnoreRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ProtectionAutoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ProtectionWarningRadio As System.Windows.Forms.RadioButton
    Friend WithEvents EmailApplyButton As System.Windows.Forms.Button
    Friend WithEvents EmailHeaderCaption As System.Windows.Forms.Label
    Friend WithEvents EmailInvoiceSubjectBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailFromBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailServerGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EmailPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailUserNameBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailPortBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailSmtpServerBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailSslCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EmailDetailCaption As System.Windows.Forms.Label
    Friend WithEvents EmailAccountCaption As System.Windows.Forms.Label
    Friend WithEvents EmailServerCaption As System.Windows.Forms.Label
    Friend WithEvents EmailPortCaption As System.Windows.Forms.Label
    Friend WithEvents PrintCaption As System.Windows.Forms.Label
    Friend WithEvents EmailSubjectCaption As System.Windows.Forms.Label
    Friend WithEvents SendTestEmailButton As System.Windows.Forms.Button
    Friend WithEvents RequestReceiptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EmailBccCaption As System.Windows.Forms.Label
    Friend WithEvents EmailBccBox As System.Windows.Forms.TextBox
    Friend WithEvents SendEmailRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ExtractOnlyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents EmailPresetComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExtractOnlyOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SendEmailOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IncludeTimeWithDateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RememberServerLoginCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ServerLoginPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerLoginCaption As System.Windows.Forms.Label
    Friend WithEvents ServerLoginNameBox As System.Windows.Forms.TextBox
    Friend WithEvents DatabaseCaption As System.Windows.Forms.Label
#End Region

End Class
