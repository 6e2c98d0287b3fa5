<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerEditForm
    Inherits DataEditForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomFieldLabel As System.Windows.Forms.Label
    Friend WithEvents CustomFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ContactBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipBox As System.Windows.Forms.TextBox
    Friend WithEvents CityStateBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryLabel As System.Windows.Forms.Label
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents CityStateLabel As System.Windows.Forms.Label
    Friend WithEvents ZipLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.DetailsTab = New System.Windows.Forms.TabPage()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.ContactBox = New System.Windows.Forms.TextBox()
        Me.CountryBox = New System.Windows.Forms.TextBox()
        Me.ZipBox = New System.Windows.Forms.TextBox()
        Me.CityStateBox = New System.Windows.Forms.TextBox()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.CityStateLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.ZipLabel = New System.Windows.Forms.Label()
        Me.AddressBox = New System.Windows.Forms.TextBox()
        Me.CustomFieldLabel = New System.Windows.Forms.Label()
        Me.CustomFieldGrid = New System.Windows.Forms.DataGridView()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(1380, 13)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(8, 8, 8, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(1488, 990)
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 990)
        Me.BottomPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 10, 12, 10)
        Me.BottomPanel.Size = New System.Drawing.Size(1488, 58)
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 13)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(1472, 977)
        Me.MainTabs.TabIndex = 0
        '
        'DetailsTab
        '
        Me.DetailsTab.AutoScroll = True
        Me.DetailsTab.Controls.Add(Me.DetailsPanel)
        Me.DetailsTab.Controls.Add(Me.CustomFieldLabel)
        Me.DetailsTab.Controls.Add(Me.CustomFieldGrid)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 25)
        Me.DetailsTab.Name = "TabPage1"
        Me.DetailsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab.Size = New System.Drawing.Size(1464, 948)
        Me.DetailsTab.TabIndex = 0
        Me.DetailsTab.Text = "Custom Fields"
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Controls.Add(Me.ContactBox)
        Me.DetailsPanel.Controls.Add(Me.NameBox)
        Me.DetailsPanel.Controls.Add(Me.CountryBox)
        Me.DetailsPanel.Controls.Add(Me.CountryLabel)
        Me.DetailsPanel.Controls.Add(Me.ContactLabel)
        Me.DetailsPanel.Controls.Add(Me.ZipBox)
        Me.DetailsPanel.Controls.Add(Me.AddressLabel)
        Me.DetailsPanel.Controls.Add(Me.NameLabel)
        Me.DetailsPanel.Controls.Add(Me.ZipLabel)
        Me.DetailsPanel.Controls.Add(Me.AddressBox)
        Me.DetailsPanel.Controls.Add(Me.CityStateLabel)
        Me.DetailsPanel.Controls.Add(Me.CityStateBox)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(3, 3)
        Me.DetailsPanel.Name = "Panel1"
        Me.DetailsPanel.Size = New System.Drawing.Size(1458, 352)
        Me.DetailsPanel.TabIndex = 12
        '
        'ContactBox
        '
        Me.ContactBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactBox.Location = New System.Drawing.Point(10, 320)
        Me.ContactBox.Name = "txtContact"
        Me.ContactBox.Size = New System.Drawing.Size(254, 22)
        Me.ContactBox.TabIndex = 5
        '
        'CountryBox
        '
        Me.CountryBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CountryBox.Location = New System.Drawing.Point(10, 265)
        Me.CountryBox.Name = "txtCountry"
        Me.CountryBox.Size = New System.Drawing.Size(254, 22)
        Me.CountryBox.TabIndex = 4
        '
        'ZipBox
        '
        Me.ZipBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZipBox.Location = New System.Drawing.Point(10, 210)
        Me.ZipBox.Name = "txtZIP"
        Me.ZipBox.Size = New System.Drawing.Size(254, 22)
        Me.ZipBox.TabIndex = 3
        '
        'CityStateBox
        '
        Me.CityStateBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CityStateBox.Location = New System.Drawing.Point(10, 155)
        Me.CityStateBox.Name = "txtCityState"
        Me.CityStateBox.Size = New System.Drawing.Size(390, 22)
        Me.CityStateBox.TabIndex = 2
        '
        'CountryLabel
        '
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Location = New System.Drawing.Point(7, 245)
        Me.CountryLabel.Name = "Label6"
        Me.CountryLabel.Size = New System.Drawing.Size(59, 17)
        Me.CountryLabel.TabIndex = 8
        Me.CountryLabel.Text = "Country"
        '
        'ContactLabel
        '
        Me.ContactLabel.AutoSize = True
        Me.ContactLabel.Location = New System.Drawing.Point(7, 300)
        Me.ContactLabel.Name = "Label5"
        Me.ContactLabel.Size = New System.Drawing.Size(56, 15)
        Me.ContactLabel.TabIndex = 9
        Me.ContactLabel.Text = "Contact"
        '
        'NameBox
        '
        Me.NameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameBox.Location = New System.Drawing.Point(10, 32)
        Me.NameBox.Name = "txtName"
        Me.NameBox.Size = New System.Drawing.Size(390, 22)
        Me.NameBox.TabIndex = 0
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Location = New System.Drawing.Point(7, 67)
        Me.AddressLabel.Name = "Label3"
        Me.AddressLabel.Size = New System.Drawing.Size(62, 17)
        Me.AddressLabel.TabIndex = 5
        Me.AddressLabel.Text = "Address"
        '
        'CityStateLabel
        '
        Me.CityStateLabel.AutoSize = True
        Me.CityStateLabel.Location = New System.Drawing.Point(4, 135)
        Me.CityStateLabel.Name = "Label2"
        Me.CityStateLabel.Size = New System.Drawing.Size(78, 17)
        Me.CityStateLabel.TabIndex = 6
        Me.CityStateLabel.Text = "City / State"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(7, 12)
        Me.NameLabel.Name = "Label4"
        Me.NameLabel.Size = New System.Drawing.Size(43, 17)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "Name"
        '
        'ZipLabel
        '
        Me.ZipLabel.AutoSize = True
        Me.ZipLabel.Location = New System.Drawing.Point(7, 190)
        Me.ZipLabel.Name = "Label1"
        Me.ZipLabel.Size = New System.Drawing.Size(79, 17)
        Me.ZipLabel.TabIndex = 7
        Me.ZipLabel.Text = "Zip / Postal"
        '
        'AddressBox
        '
        Me.AddressBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressBox.Location = New System.Drawing.Point(10, 87)
        Me.AddressBox.Multiline = True
        Me.AddressBox.Name = "txtAddress"
        Me.AddressBox.Size = New System.Drawing.Size(390, 44)
        Me.AddressBox.TabIndex = 1
        '
        'CustomFieldLabel
        '
        Me.CustomFieldLabel.AutoSize = True
        Me.CustomFieldLabel.Location = New System.Drawing.Point(13, 365)
        Me.CustomFieldLabel.Name = "Label7"
        Me.CustomFieldLabel.Size = New System.Drawing.Size(192, 17)
        Me.CustomFieldLabel.TabIndex = 11
        Me.CustomFieldLabel.Text = "Set Event Specific Information"
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFieldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Location = New System.Drawing.Point(215, 365)
        Me.CustomFieldGrid.Name = "oCustomFieldDatagrid"
        Me.CustomFieldGrid.Size = New System.Drawing.Size(1240, 575)
        Me.CustomFieldGrid.TabIndex = 10
        '
        'CustomerEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(1488, 1048)
        Me.Margin = New System.Windows.Forms.Padding(7, 4, 7, 4)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "CustomFieldForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.DetailsTab.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
