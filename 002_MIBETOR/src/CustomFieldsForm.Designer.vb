<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFieldsForm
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
        Me.CustomFieldPanel = New System.Windows.Forms.Panel()
        Me.ContactBox = New System.Windows.Forms.TextBox()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.CountryBox = New System.Windows.Forms.TextBox()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.AddressBox = New System.Windows.Forms.TextBox()
        Me.ZipBox = New System.Windows.Forms.TextBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.CityStateBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.CustomFieldGrid = New System.Windows.Forms.DataGridView()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.CustomFieldPanel.SuspendLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(470, 8)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(7, 7, 7, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(577, 230)
        '
        'BottomPanel
        '
        Me.BottomPanel.Location = New System.Drawing.Point(0, 230)
        Me.BottomPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 8, 7, 8)
        Me.BottomPanel.Size = New System.Drawing.Size(577, 40)
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Location = New System.Drawing.Point(7, 13)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(551, 217)
        Me.MainTabs.TabIndex = 0
        '
        'DetailsTab
        '
        Me.DetailsTab.AutoScroll = True
        Me.DetailsTab.Controls.Add(Me.CustomFieldPanel)
        Me.DetailsTab.Controls.Add(Me.NoteLabel)
        Me.DetailsTab.Controls.Add(Me.CustomFieldGrid)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab.Name = "TabPage1"
        Me.DetailsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab.Size = New System.Drawing.Size(543, 191)
        Me.DetailsTab.TabIndex = 0
        Me.DetailsTab.Text = "Info"
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'CustomFieldPanel
        '
        Me.CustomFieldPanel.Controls.Add(Me.ContactBox)
        Me.CustomFieldPanel.Controls.Add(Me.SixthLabel)
        Me.CustomFieldPanel.Controls.Add(Me.FifthLabel)
        Me.CustomFieldPanel.Controls.Add(Me.NameBox)
        Me.CustomFieldPanel.Controls.Add(Me.CountryBox)
        Me.CustomFieldPanel.Controls.Add(Me.FourthLabel)
        Me.CustomFieldPanel.Controls.Add(Me.FirstLabel)
        Me.CustomFieldPanel.Controls.Add(Me.AddressBox)
        Me.CustomFieldPanel.Controls.Add(Me.ZipBox)
        Me.CustomFieldPanel.Controls.Add(Me.ThirdLabel)
        Me.CustomFieldPanel.Controls.Add(Me.SecondLabel)
        Me.CustomFieldPanel.Controls.Add(Me.CityStateBox)
        Me.CustomFieldPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomFieldPanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomFieldPanel.Name = "Panel1"
        Me.CustomFieldPanel.Size = New System.Drawing.Size(537, 162)
        Me.CustomFieldPanel.TabIndex = 40
        '
        'ContactBox
        '
        Me.ContactBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactBox.Location = New System.Drawing.Point(102, 136)
        Me.ContactBox.Name = "txtContact"
        Me.ContactBox.Size = New System.Drawing.Size(425, 20)
        Me.ContactBox.TabIndex = 25
        '
        'SixthLabel
        '
        Me.SixthLabel.AutoSize = True
        Me.SixthLabel.Location = New System.Drawing.Point(8, 139)
        Me.SixthLabel.Name = "Label6"
        Me.SixthLabel.Size = New System.Drawing.Size(28, 13)
        Me.SixthLabel.TabIndex = 19
        Me.SixthLabel.Text = "attn:"
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.Location = New System.Drawing.Point(8, 113)
        Me.FifthLabel.Name = "Label5"
        Me.FifthLabel.Size = New System.Drawing.Size(40, 13)
        Me.FifthLabel.TabIndex = 18
        Me.FifthLabel.Text = "country"
        '
        'NameBox
        '
        Me.NameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameBox.Location = New System.Drawing.Point(102, 6)
        Me.NameBox.Name = "txtName"
        Me.NameBox.Size = New System.Drawing.Size(425, 20)
        Me.NameBox.TabIndex = 20
        '
        'CountryBox
        '
        Me.CountryBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CountryBox.Location = New System.Drawing.Point(102, 110)
        Me.CountryBox.Name = "txtCountry"
        Me.CountryBox.Size = New System.Drawing.Size(425, 20)
        Me.CountryBox.TabIndex = 24
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.Location = New System.Drawing.Point(8, 84)
        Me.FourthLabel.Name = "Label4"
        Me.FourthLabel.Size = New System.Drawing.Size(56, 13)
        Me.FourthLabel.TabIndex = 17
        Me.FourthLabel.Text = "postal code"
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Location = New System.Drawing.Point(8, 9)
        Me.FirstLabel.Name = "Label1"
        Me.FirstLabel.Size = New System.Drawing.Size(29, 13)
        Me.FirstLabel.TabIndex = 14
        Me.FirstLabel.Text = "name"
        '
        'AddressBox
        '
        Me.AddressBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressBox.Location = New System.Drawing.Point(102, 32)
        Me.AddressBox.Multiline = True
        Me.AddressBox.Name = "txtAddress"
        Me.AddressBox.Size = New System.Drawing.Size(425, 20)
        Me.AddressBox.TabIndex = 21
        '
        'ZipBox
        '
        Me.ZipBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZipBox.Location = New System.Drawing.Point(102, 84)
        Me.ZipBox.Name = "txtZIP"
        Me.ZipBox.Size = New System.Drawing.Size(425, 20)
        Me.ZipBox.TabIndex = 23
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.Location = New System.Drawing.Point(7, 61)
        Me.ThirdLabel.Name = "Label3"
        Me.ThirdLabel.Size = New System.Drawing.Size(54, 13)
        Me.ThirdLabel.TabIndex = 16
        Me.ThirdLabel.Text = "city, state"
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Location = New System.Drawing.Point(8, 35)
        Me.SecondLabel.Name = "Label2"
        Me.SecondLabel.Size = New System.Drawing.Size(39, 13)
        Me.SecondLabel.TabIndex = 15
        Me.SecondLabel.Text = "address"
        '
        'CityStateBox
        '
        Me.CityStateBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CityStateBox.Location = New System.Drawing.Point(102, 58)
        Me.CityStateBox.Name = "txtCityState"
        Me.CityStateBox.Size = New System.Drawing.Size(425, 20)
        Me.CityStateBox.TabIndex = 22
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(8, 168)
        Me.NoteLabel.Name = "Label7"
        Me.NoteLabel.Size = New System.Drawing.Size(28, 13)
        Me.NoteLabel.TabIndex = 38
        Me.NoteLabel.Text = "notes"
        '
        'CustomFieldGrid
        '
        Me.CustomFieldGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFieldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CustomFieldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFieldGrid.Location = New System.Drawing.Point(8, 184)
        Me.CustomFieldGrid.Name = "oCustomFieldDatagrid"
        Me.CustomFieldGrid.Size = New System.Drawing.Size(527, 101)
        Me.CustomFieldGrid.TabIndex = 38
        '
        'CustomFieldsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(577, 270)
        Me.Margin = New System.Windows.Forms.Padding(7, 8, 7, 8)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Name = "CustomFieldsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.DetailsTab.PerformLayout()
        Me.CustomFieldPanel.ResumeLayout(False)
        Me.CustomFieldPanel.PerformLayout()
        CType(Me.CustomFieldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents CustomFieldGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ContactBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipBox As System.Windows.Forms.TextBox
    Friend WithEvents CityStateBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents CustomFieldPanel As System.Windows.Forms.Panel
End Class
