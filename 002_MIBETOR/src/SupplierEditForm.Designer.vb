<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplierEditForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.DetailsTab = New System.Windows.Forms.TabPage()
        Me.CustomFieldLabel = New System.Windows.Forms.Label()
        Me.CustomFieldGrid = New System.Windows.Forms.DataGridView()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.CategoryBox = New System.Windows.Forms.TextBox()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.SupplierIdBox = New System.Windows.Forms.TextBox()
        Me.SupplierIdLabel = New System.Windows.Forms.Label()
        Me.PhoneBox = New System.Windows.Forms.TextBox()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.CountryBox = New System.Windows.Forms.TextBox()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.AddressBox = New System.Windows.Forms.TextBox()
        Me.ZipBox = New System.Windows.Forms.TextBox()
        Me.CityStateLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.CityStateBox = New System.Windows.Forms.TextBox()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(1090, 15)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(9, 9, 9, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(1216, 568)
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 568)
        Me.BottomPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 5, 9, 5)
        Me.BottomPanel.Size = New System.Drawing.Size(1216, 72)
        Me.BottomPanel.TabIndex = 0
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Location = New System.Drawing.Point(9, 9)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(1198, 550)
        Me.MainTabs.TabIndex = 0
        '
        'DetailsTab
        '
        Me.DetailsTab.AutoScroll = True
        Me.DetailsTab.Controls.Add(Me.HeaderPanel)
        Me.DetailsTab.Controls.Add(Me.CustomFieldLabel)
        Me.DetailsTab.Controls.Add(Me.CustomFieldGrid)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 29)
        Me.DetailsTab.Name = "TabPage1"
        Me.DetailsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab.Size = New System.Drawing.Size(1190, 517)
        Me.DetailsTab.TabIndex = 0
        Me.DetailsTab.Text = "Supplier Info"
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.NotesBox)
        Me.HeaderPanel.Controls.Add(Me.NotesLabel)
        Me.HeaderPanel.Controls.Add(Me.CategoryBox)
        Me.HeaderPanel.Controls.Add(Me.CategoryLabel)
        Me.HeaderPanel.Controls.Add(Me.EmailBox)
        Me.HeaderPanel.Controls.Add(Me.EmailLabel)
        Me.HeaderPanel.Controls.Add(Me.SupplierIdBox)
        Me.HeaderPanel.Controls.Add(Me.SupplierIdLabel)
        Me.HeaderPanel.Controls.Add(Me.PhoneBox)
        Me.HeaderPanel.Controls.Add(Me.ContactLabel)
        Me.HeaderPanel.Controls.Add(Me.NameBox)
        Me.HeaderPanel.Controls.Add(Me.CountryBox)
        Me.HeaderPanel.Controls.Add(Me.AddressLabel)
        Me.HeaderPanel.Controls.Add(Me.CountryLabel)
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.AddressBox)
        Me.HeaderPanel.Controls.Add(Me.ZipBox)
        Me.HeaderPanel.Controls.Add(Me.CityStateLabel)
        Me.HeaderPanel.Controls.Add(Me.NameLabel)
        Me.HeaderPanel.Controls.Add(Me.CityStateBox)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 3)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(1184, 270)
        Me.HeaderPanel.TabIndex = 0
        '
        'NotesBox
        '
        Me.NotesBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesBox.Location = New System.Drawing.Point(740, 122)
        Me.NotesBox.Multiline = True
        Me.NotesBox.Name = "txtNotes"
        Me.NotesBox.Size = New System.Drawing.Size(420, 134)
        Me.NotesBox.TabIndex = 9
        '
        'NotesLabel
        '
        Me.NotesLabel.AutoSize = True
        Me.NotesLabel.Location = New System.Drawing.Point(620, 125)
        Me.NotesLabel.Name = "Label11"
        Me.NotesLabel.Size = New System.Drawing.Size(55, 20)
        Me.NotesLabel.TabIndex = 19
        Me.NotesLabel.Text = "Notes: "
        '
        'CategoryBox
        '
        Me.CategoryBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CategoryBox.Location = New System.Drawing.Point(740, 86)
        Me.CategoryBox.Name = "txtCategory"
        Me.CategoryBox.Size = New System.Drawing.Size(300, 26)
        Me.CategoryBox.TabIndex = 8
        '
        'CategoryLabel
        '
        Me.CategoryLabel.AutoSize = True
        Me.CategoryLabel.Location = New System.Drawing.Point(620, 89)
        Me.CategoryLabel.Name = "Label10"
        Me.CategoryLabel.Size = New System.Drawing.Size(77, 20)
        Me.CategoryLabel.TabIndex = 18
        Me.CategoryLabel.Text = "Category: "
        '
        'EmailBox
        '
        Me.EmailBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EmailBox.Location = New System.Drawing.Point(740, 50)
        Me.EmailBox.Name = "txtEmail"
        Me.EmailBox.Size = New System.Drawing.Size(420, 26)
        Me.EmailBox.TabIndex = 7
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Location = New System.Drawing.Point(620, 53)
        Me.EmailLabel.Name = "Label9"
        Me.EmailLabel.Size = New System.Drawing.Size(52, 20)
        Me.EmailLabel.TabIndex = 17
        Me.EmailLabel.Text = "Email: "
        '
        'SupplierIdBox
        '
        Me.SupplierIdBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SupplierIdBox.Location = New System.Drawing.Point(150, 14)
        Me.SupplierIdBox.Name = "txtSupplierID"
        Me.SupplierIdBox.Size = New System.Drawing.Size(200, 26)
        Me.SupplierIdBox.TabIndex = 0
        '
        'SupplierIdLabel
        '
        Me.SupplierIdLabel.AutoSize = True
        Me.SupplierIdLabel.Location = New System.Drawing.Point(13, 17)
        Me.SupplierIdLabel.Name = "Label8"
        Me.SupplierIdLabel.Size = New System.Drawing.Size(99, 20)
        Me.SupplierIdLabel.TabIndex = 10
        Me.SupplierIdLabel.Text = "Supplier ID: "
        '
        'PhoneBox
        '
        Me.PhoneBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhoneBox.Location = New System.Drawing.Point(740, 14)
        Me.PhoneBox.Name = "txtPhone"
        Me.PhoneBox.Size = New System.Drawing.Size(300, 26)
        Me.PhoneBox.TabIndex = 6
        '
        'ContactLabel
        '
        Me.ContactLabel.AutoSize = True
        Me.ContactLabel.Location = New System.Drawing.Point(13, 233)
        Me.ContactLabel.Name = "Label6"
        Me.ContactLabel.Size = New System.Drawing.Size(68, 20)
        Me.ContactLabel.TabIndex = 15
        Me.ContactLabel.Text = "Country:"
        '
        'NameBox
        '
        Me.NameBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NameBox.Location = New System.Drawing.Point(150, 50)
        Me.NameBox.Name = "txtName"
        Me.NameBox.Size = New System.Drawing.Size(420, 26)
        Me.NameBox.TabIndex = 1
        '
        'CountryBox
        '
        Me.CountryBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CountryBox.Location = New System.Drawing.Point(150, 230)
        Me.CountryBox.Name = "txtCountry"
        Me.CountryBox.Size = New System.Drawing.Size(300, 26)
        Me.CountryBox.TabIndex = 5
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Location = New System.Drawing.Point(13, 161)
        Me.AddressLabel.Name = "Label4"
        Me.AddressLabel.Size = New System.Drawing.Size(88, 20)
        Me.AddressLabel.TabIndex = 13
        Me.AddressLabel.Text = "City,  State"
        '
        'CountryLabel
        '
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Location = New System.Drawing.Point(13, 197)
        Me.CountryLabel.Name = "Label5"
        Me.CountryLabel.Size = New System.Drawing.Size(35, 20)
        Me.CountryLabel.TabIndex = 14
        Me.CountryLabel.Text = "Zip:"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(13, 53)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(55, 20)
        Me.TitleLabel.TabIndex = 11
        Me.TitleLabel.Text = "Name: "
        '
        'AddressBox
        '
        Me.AddressBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddressBox.Location = New System.Drawing.Point(150, 86)
        Me.AddressBox.Multiline = True
        Me.AddressBox.Name = "txtAddress"
        Me.AddressBox.Size = New System.Drawing.Size(420, 62)
        Me.AddressBox.TabIndex = 2
        '
        'ZipBox
        '
        Me.ZipBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZipBox.Location = New System.Drawing.Point(150, 194)
        Me.ZipBox.Name = "txtZIP"
        Me.ZipBox.Size = New System.Drawing.Size(140, 26)
        Me.ZipBox.TabIndex = 4
        '
        'CityStateLabel
        '
        Me.CityStateLabel.AutoSize = True
        Me.CityStateLabel.Location = New System.Drawing.Point(13, 89)
        Me.CityStateLabel.Name = "Label3"
        Me.CityStateLabel.Size = New System.Drawing.Size(68, 20)
        Me.CityStateLabel.TabIndex = 12
        Me.CityStateLabel.Text = "Address"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(620, 17)
        Me.NameLabel.Name = "Label2"
        Me.NameLabel.Size = New System.Drawing.Size(59, 20)
        Me.NameLabel.TabIndex = 16
        Me.NameLabel.Text = "Phone: "
        '
        'CityStateBox
        '
        Me.CityStateBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CityStateBox.Location = New System.Drawing.Point(150, 158)
        Me.CityStateBox.Name = "txtCityState"
        Me.CityStateBox.Size = New System.Drawing.Size(420, 26)
        Me.CityStateBox.TabIndex = 3
        '
        'CustomFieldLabel
        '
        Me.CustomFieldLabel.AutoSize = True
        Me.CustomFieldLabel.Location = New System.Drawing.Point(13, 283)
        Me.CustomFieldLabel.Name = "Label7"
        Me.CustomFieldLabel.Size = New System.Drawing.Size(114, 20)
        Me.CustomFieldLabel.TabIndex = 1
        Me.CustomFieldLabel.Text = "Custom Fields"
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CustomFieldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Location = New System.Drawing.Point(17, 310)
        Me.CustomFieldGrid.Name = "oCustomFieldDatagrid"
        Me.CustomFieldGrid.Size = New System.Drawing.Size(1155, 195)
        Me.CustomFieldGrid.TabIndex = 0
        '
        'SupplierEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.ClientSize = New System.Drawing.Size(1216, 640)
        Me.Margin = New System.Windows.Forms.Padding(7, 8, 7, 8)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "SupplierEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.DetailsTab.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomFieldLabel As System.Windows.Forms.Label
    Friend WithEvents CustomFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PhoneBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipBox As System.Windows.Forms.TextBox
    Friend WithEvents CityStateBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents CountryLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents CityStateLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents SupplierIdBox As System.Windows.Forms.TextBox
    Friend WithEvents SupplierIdLabel As System.Windows.Forms.Label
    Friend WithEvents CategoryBox As System.Windows.Forms.TextBox
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
End Class
