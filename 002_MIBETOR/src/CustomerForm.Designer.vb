<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class CustomerForm
    Inherits DataEditForm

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
    Private Sub InitializeComponent()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.CustomerTab = New System.Windows.Forms.TabPage()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.NotesGroup = New System.Windows.Forms.GroupBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.DateCreatedLabel = New System.Windows.Forms.Label()
        Me.CreditLabelCaption = New System.Windows.Forms.Label()
        Me.CreditLimitCaption = New System.Windows.Forms.Label()
        Me.DateUpdatedLabel = New System.Windows.Forms.Label()
        Me.TotalBalanceCaption = New System.Windows.Forms.Label()
        Me.BalanceCaption = New System.Windows.Forms.Label()
        Me.AccountBalanceLabel = New System.Windows.Forms.Label()
        Me.CreditCaption = New System.Windows.Forms.Label()
        Me.CreditLabel = New System.Windows.Forms.Label()
        Me.TotalBalanceLabel = New System.Windows.Forms.Label()
        Me.StatusCombo = New System.Windows.Forms.ComboBox()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.StatusCaption = New System.Windows.Forms.Label()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.CountryCaption = New System.Windows.Forms.Label()
        Me.AddressTextBox = New System.Windows.Forms.TextBox()
        Me.CustomerNameTextBox = New System.Windows.Forms.TextBox()
        Me.CityStateTextBox = New System.Windows.Forms.TextBox()
        Me.CountryTextBox = New System.Windows.Forms.TextBox()
        Me.ZipTextBox = New System.Windows.Forms.TextBox()
        Me.CustomerIdTextBox = New System.Windows.Forms.TextBox()
        Me.ContactCaption = New System.Windows.Forms.Label()
        Me.PhoneCaption = New System.Windows.Forms.Label()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.NameCaption = New System.Windows.Forms.Label()
        Me.ZipCaption = New System.Windows.Forms.Label()
        Me.EmailCaption = New System.Windows.Forms.Label()
        Me.IdCaption = New System.Windows.Forms.Label()
        Me.CityCaption = New System.Windows.Forms.Label()
        Me.AddressCaption = New System.Windows.Forms.Label()
        Me.CustomFieldGrid = New System.Windows.Forms.DataGridView()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.CustomerTab.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.NotesGroup.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(900, 8)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(8, 8, 8, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(1040, 660)
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 660)
        Me.BottomPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 8, 12, 8)
        Me.BottomPanel.Size = New System.Drawing.Size(1040, 60)
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.CustomerTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 8)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(1024, 644)
        Me.MainTabs.TabIndex = 1
        '
        'CustomerTab
        '
        Me.CustomerTab.AutoScroll = True
        Me.CustomerTab.Controls.Add(Me.CustomFieldGrid)
        Me.CustomerTab.Controls.Add(Me.ButtonPanel)
        Me.CustomerTab.Controls.Add(Me.HeaderLabel)
        Me.CustomerTab.Location = New System.Drawing.Point(4, 29)
        Me.CustomerTab.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerTab.Name = "CustomerTab"
        Me.CustomerTab.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerTab.Size = New System.Drawing.Size(1016, 611)
        Me.CustomerTab.TabIndex = 0
        Me.CustomerTab.Text = "Customer"
        Me.CustomerTab.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.NotesGroup)
        Me.ButtonPanel.Controls.Add(Me.DetailsGroup)
        Me.ButtonPanel.Controls.Add(Me.EmailTextBox)
        Me.ButtonPanel.Controls.Add(Me.CustomerNameTextBox)
        Me.ButtonPanel.Controls.Add(Me.AddressTextBox)
        Me.ButtonPanel.Controls.Add(Me.CountryCaption)
        Me.ButtonPanel.Controls.Add(Me.CityCaption)
        Me.ButtonPanel.Controls.Add(Me.ZipTextBox)
        Me.ButtonPanel.Controls.Add(Me.PhoneTextBox)
        Me.ButtonPanel.Controls.Add(Me.AddressCaption)
        Me.ButtonPanel.Controls.Add(Me.CategoryCombo)
        Me.ButtonPanel.Controls.Add(Me.CustomerIdTextBox)
        Me.ButtonPanel.Controls.Add(Me.ZipCaption)
        Me.ButtonPanel.Controls.Add(Me.EmailCaption)
        Me.ButtonPanel.Controls.Add(Me.CityStateTextBox)
        Me.ButtonPanel.Controls.Add(Me.CountryTextBox)
        Me.ButtonPanel.Controls.Add(Me.StatusCombo)
        Me.ButtonPanel.Controls.Add(Me.IdCaption)
        Me.ButtonPanel.Controls.Add(Me.ContactCaption)
        Me.ButtonPanel.Controls.Add(Me.PhoneCaption)
        Me.ButtonPanel.Controls.Add(Me.StatusCaption)
        Me.ButtonPanel.Controls.Add(Me.NameCaption)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(3, 2)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(1010, 340)
        Me.ButtonPanel.TabIndex = 1
        '
        'NotesGroup
        '
        Me.NotesGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesGroup.Controls.Add(Me.NotesTextBox)
        Me.NotesGroup.Location = New System.Drawing.Point(20, 236)
        Me.NotesGroup.Name = "NotesGroup"
        Me.NotesGroup.Size = New System.Drawing.Size(660, 96)
        Me.NotesGroup.TabIndex = 10
        Me.NotesGroup.TabStop = False
        Me.NotesGroup.Tag = ""
        Me.NotesGroup.Text = "Notes"
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.Location = New System.Drawing.Point(3, 20)
        Me.NotesTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NotesTextBox.MaxLength = 500
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Size = New System.Drawing.Size(654, 72)
        Me.NotesTextBox.TabIndex = 0
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.DateCreatedLabel)
        Me.DetailsGroup.Controls.Add(Me.TotalBalanceLabel)
        Me.DetailsGroup.Controls.Add(Me.CreditCaption)
        Me.DetailsGroup.Controls.Add(Me.CreditLabel)
        Me.DetailsGroup.Controls.Add(Me.DateUpdatedLabel)
        Me.DetailsGroup.Controls.Add(Me.TotalBalanceCaption)
        Me.DetailsGroup.Controls.Add(Me.BalanceCaption)
        Me.DetailsGroup.Controls.Add(Me.CreditLabelCaption)
        Me.DetailsGroup.Controls.Add(Me.CreditLimitCaption)
        Me.DetailsGroup.Controls.Add(Me.AccountBalanceLabel)
        Me.DetailsGroup.Location = New System.Drawing.Point(700, 16)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Size = New System.Drawing.Size(300, 316)
        Me.DetailsGroup.TabIndex = 11
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "Account"
        '
        'CreditLimitCaption
        '
        Me.CreditLimitCaption.AutoSize = True
        Me.CreditLimitCaption.Location = New System.Drawing.Point(6, 30)
        Me.CreditLimitCaption.Name = "CreditLimitCaption"
        Me.CreditLimitCaption.Size = New System.Drawing.Size(122, 20)
        Me.CreditLimitCaption.TabIndex = 0
        Me.CreditLimitCaption.Text = "Account Balance"
        '
        'AccountBalanceLabel
        '
        Me.AccountBalanceLabel.Location = New System.Drawing.Point(140, 28)
        Me.AccountBalanceLabel.Name = "AccountBalanceLabel"
        Me.AccountBalanceLabel.Size = New System.Drawing.Size(150, 28)
        Me.AccountBalanceLabel.TabIndex = 1
        '
        'CreditLabelCaption
        '
        Me.CreditLabelCaption.AutoSize = True
        Me.CreditLabelCaption.Location = New System.Drawing.Point(6, 76)
        Me.CreditLabelCaption.Name = "CreditLabelCaption"
        Me.CreditLabelCaption.Size = New System.Drawing.Size(52, 20)
        Me.CreditLabelCaption.TabIndex = 2
        Me.CreditLabelCaption.Text = "Credit"
        '
        'CreditLabel
        '
        Me.CreditLabel.Location = New System.Drawing.Point(140, 74)
        Me.CreditLabel.Name = "CreditLabel"
        Me.CreditLabel.Size = New System.Drawing.Size(150, 28)
        Me.CreditLabel.TabIndex = 3
        '
        'TotalBalanceCaption
        '
        Me.TotalBalanceCaption.AutoSize = True
        Me.TotalBalanceCaption.Location = New System.Drawing.Point(6, 122)
        Me.TotalBalanceCaption.Name = "TotalBalanceCaption"
        Me.TotalBalanceCaption.Size = New System.Drawing.Size(108, 20)
        Me.TotalBalanceCaption.TabIndex = 4
        Me.TotalBalanceCaption.Text = "Total Balance"
        '
        'TotalBalanceLabel
        '
        Me.TotalBalanceLabel.Location = New System.Drawing.Point(140, 120)
        Me.TotalBalanceLabel.Name = "TotalBalanceLabel"
        Me.TotalBalanceLabel.Size = New System.Drawing.Size(150, 28)
        Me.TotalBalanceLabel.TabIndex = 5
        '
        'BalanceCaption
        '
        Me.BalanceCaption.AutoSize = True
        Me.BalanceCaption.Location = New System.Drawing.Point(6, 168)
        Me.BalanceCaption.Name = "BalanceCaption"
        Me.BalanceCaption.Size = New System.Drawing.Size(104, 20)
        Me.BalanceCaption.TabIndex = 6
        Me.BalanceCaption.Text = "Date Created"
        '
        'DateCreatedLabel
        '
        Me.DateCreatedLabel.Location = New System.Drawing.Point(140, 166)
        Me.DateCreatedLabel.Name = "DateCreatedLabel"
        Me.DateCreatedLabel.Size = New System.Drawing.Size(150, 28)
        Me.DateCreatedLabel.TabIndex = 7
        '
        'CreditCaption
        '
        Me.CreditCaption.AutoSize = True
        Me.CreditCaption.Location = New System.Drawing.Point(6, 214)
        Me.CreditCaption.Name = "CreditCaption"
        Me.CreditCaption.Size = New System.Drawing.Size(108, 20)
        Me.CreditCaption.TabIndex = 8
        Me.CreditCaption.Text = "Date Updated"
        '
        'DateUpdatedLabel
        '
        Me.DateUpdatedLabel.Location = New System.Drawing.Point(140, 212)
        Me.DateUpdatedLabel.Name = "DateUpdatedLabel"
        Me.DateUpdatedLabel.Size = New System.Drawing.Size(150, 28)
        Me.DateUpdatedLabel.TabIndex = 9
        '
        'IdCaption
        '
        Me.IdCaption.AutoSize = True
        Me.IdCaption.Location = New System.Drawing.Point(20, 20)
        Me.IdCaption.Name = "IdCaption"
        Me.IdCaption.Size = New System.Drawing.Size(97, 20)
        Me.IdCaption.TabIndex = 12
        Me.IdCaption.Text = "Customer ID"
        '
        'CustomerIdTextBox
        '
        Me.CustomerIdTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CustomerIdTextBox.Location = New System.Drawing.Point(150, 16)
        Me.CustomerIdTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerIdTextBox.Name = "CustomerIdTextBox"
        Me.CustomerIdTextBox.Size = New System.Drawing.Size(180, 26)
        Me.CustomerIdTextBox.TabIndex = 0
        '
        'NameCaption
        '
        Me.NameCaption.AutoSize = True
        Me.NameCaption.Location = New System.Drawing.Point(350, 20)
        Me.NameCaption.Name = "NameCaption"
        Me.NameCaption.Size = New System.Drawing.Size(121, 20)
        Me.NameCaption.TabIndex = 13
        Me.NameCaption.Text = "Customer Name"
        '
        'CustomerNameTextBox
        '
        Me.CustomerNameTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CustomerNameTextBox.Location = New System.Drawing.Point(490, 16)
        Me.CustomerNameTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CustomerNameTextBox.Name = "CustomerNameTextBox"
        Me.CustomerNameTextBox.Size = New System.Drawing.Size(190, 26)
        Me.CustomerNameTextBox.TabIndex = 2
        '
        'CountryCaption
        '
        Me.CountryCaption.AutoSize = True
        Me.CountryCaption.Location = New System.Drawing.Point(20, 56)
        Me.CountryCaption.Name = "CountryCaption"
        Me.CountryCaption.Size = New System.Drawing.Size(73, 20)
        Me.CountryCaption.TabIndex = 14
        Me.CountryCaption.Text = "Category"
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CategoryCombo.FormattingEnabled = True
        Me.CategoryCombo.Location = New System.Drawing.Point(150, 52)
        Me.CategoryCombo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CategoryCombo.Name = "CategoryCombo"
        Me.CategoryCombo.Size = New System.Drawing.Size(180, 28)
        Me.CategoryCombo.TabIndex = 1
        '
        'PhoneCaption
        '
        Me.PhoneCaption.AutoSize = True
        Me.PhoneCaption.Location = New System.Drawing.Point(350, 56)
        Me.PhoneCaption.Name = "PhoneCaption"
        Me.PhoneCaption.Size = New System.Drawing.Size(53, 20)
        Me.PhoneCaption.TabIndex = 15
        Me.PhoneCaption.Text = "Phone"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhoneTextBox.Location = New System.Drawing.Point(490, 52)
        Me.PhoneTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New System.Drawing.Size(190, 26)
        Me.PhoneTextBox.TabIndex = 8
        '
        'AddressCaption
        '
        Me.AddressCaption.AutoSize = True
        Me.AddressCaption.Location = New System.Drawing.Point(20, 92)
        Me.AddressCaption.Name = "AddressCaption"
        Me.AddressCaption.Size = New System.Drawing.Size(68, 20)
        Me.AddressCaption.TabIndex = 16
        Me.AddressCaption.Text = "Address"
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddressTextBox.Location = New System.Drawing.Point(150, 88)
        Me.AddressTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.AddressTextBox.Multiline = True
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.Size = New System.Drawing.Size(180, 60)
        Me.AddressTextBox.TabIndex = 3
        '
        'EmailCaption
        '
        Me.EmailCaption.AutoSize = True
        Me.EmailCaption.Location = New System.Drawing.Point(350, 92)
        Me.EmailCaption.Name = "EmailCaption"
        Me.EmailCaption.Size = New System.Drawing.Size(48, 20)
        Me.EmailCaption.TabIndex = 17
        Me.EmailCaption.Text = "Email"
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EmailTextBox.Location = New System.Drawing.Point(490, 88)
        Me.EmailTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(190, 26)
        Me.EmailTextBox.TabIndex = 7
        '
        'CityCaption
        '
        Me.CityCaption.AutoSize = True
        Me.CityCaption.Location = New System.Drawing.Point(20, 160)
        Me.CityCaption.Name = "CityCaption"
        Me.CityCaption.Size = New System.Drawing.Size(80, 20)
        Me.CityCaption.TabIndex = 18
        Me.CityCaption.Text = "City/State"
        '
        'CityStateTextBox
        '
        Me.CityStateTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CityStateTextBox.Location = New System.Drawing.Point(150, 156)
        Me.CityStateTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CityStateTextBox.Name = "CityStateTextBox"
        Me.CityStateTextBox.Size = New System.Drawing.Size(180, 28)
        Me.CityStateTextBox.TabIndex = 4
        '
        'ZipCaption
        '
        Me.ZipCaption.AutoSize = True
        Me.ZipCaption.Location = New System.Drawing.Point(350, 160)
        Me.ZipCaption.Name = "ZipCaption"
        Me.ZipCaption.Size = New System.Drawing.Size(31, 20)
        Me.ZipCaption.TabIndex = 19
        Me.ZipCaption.Text = "Zip"
        '
        'ZipTextBox
        '
        Me.ZipTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZipTextBox.Location = New System.Drawing.Point(490, 156)
        Me.ZipTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ZipTextBox.Name = "ZipTextBox"
        Me.ZipTextBox.Size = New System.Drawing.Size(190, 26)
        Me.ZipTextBox.TabIndex = 5
        '
        'ContactCaption
        '
        Me.ContactCaption.AutoSize = True
        Me.ContactCaption.Location = New System.Drawing.Point(20, 196)
        Me.ContactCaption.Name = "ContactCaption"
        Me.ContactCaption.Size = New System.Drawing.Size(64, 20)
        Me.ContactCaption.TabIndex = 20
        Me.ContactCaption.Text = "Country"
        '
        'CountryTextBox
        '
        Me.CountryTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CountryTextBox.Location = New System.Drawing.Point(150, 192)
        Me.CountryTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CountryTextBox.Name = "CountryTextBox"
        Me.CountryTextBox.Size = New System.Drawing.Size(180, 26)
        Me.CountryTextBox.TabIndex = 6
        '
        'StatusCaption
        '
        Me.StatusCaption.AutoSize = True
        Me.StatusCaption.Location = New System.Drawing.Point(350, 196)
        Me.StatusCaption.Name = "StatusCaption"
        Me.StatusCaption.Size = New System.Drawing.Size(56, 20)
        Me.StatusCaption.TabIndex = 21
        Me.StatusCaption.Text = "Status"
        '
        'StatusCombo
        '
        Me.StatusCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusCombo.FormattingEnabled = True
        Me.StatusCombo.Location = New System.Drawing.Point(490, 192)
        Me.StatusCombo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.StatusCombo.Name = "StatusCombo"
        Me.StatusCombo.Size = New System.Drawing.Size(190, 28)
        Me.StatusCombo.TabIndex = 9
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Location = New System.Drawing.Point(6, 346)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(130, 24)
        Me.HeaderLabel.TabIndex = 2
        Me.HeaderLabel.Text = "Custom Fields"
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFieldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Location = New System.Drawing.Point(140, 346)
        Me.CustomFieldGrid.Name = "CustomFieldGrid"
        Me.CustomFieldGrid.Size = New System.Drawing.Size(866, 260)
        Me.CustomFieldGrid.TabIndex = 0
        '
        'CustomerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.ClientSize = New System.Drawing.Size(1040, 720)
        Me.Margin = New System.Windows.Forms.Padding(7, 8, 7, 8)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "CustomerForm"
        Me.Text = "Customer"
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.CustomerTab.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.NotesGroup.ResumeLayout(False)
        Me.NotesGroup.PerformLayout()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents CustomerTab As System.Windows.Forms.TabPage
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents NotesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DateCreatedLabel As System.Windows.Forms.Label
    Friend WithEvents CreditLabelCaption As System.Windows.Forms.Label
    Friend WithEvents CreditLimitCaption As System.Windows.Forms.Label
    Friend WithEvents DateUpdatedLabel As System.Windows.Forms.Label
    Friend WithEvents TotalBalanceCaption As System.Windows.Forms.Label
    Friend WithEvents BalanceCaption As System.Windows.Forms.Label
    Friend WithEvents AccountBalanceLabel As System.Windows.Forms.Label
    Friend WithEvents CreditCaption As System.Windows.Forms.Label
    Friend WithEvents CreditLabel As System.Windows.Forms.Label
    Friend WithEvents TotalBalanceLabel As System.Windows.Forms.Label
    Friend WithEvents StatusCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StatusCaption As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CityStateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactCaption As System.Windows.Forms.Label
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PhoneCaption As System.Windows.Forms.Label
    Friend WithEvents NameCaption As System.Windows.Forms.Label
    Friend WithEvents IdCaption As System.Windows.Forms.Label
    Friend WithEvents CountryCaption As System.Windows.Forms.Label
    Friend WithEvents ZipCaption As System.Windows.Forms.Label
    Friend WithEvents CityCaption As System.Windows.Forms.Label
    Friend WithEvents EmailCaption As System.Windows.Forms.Label
    Friend WithEvents AddressCaption As System.Windows.Forms.Label
    Friend WithEvents CustomFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
End Class
