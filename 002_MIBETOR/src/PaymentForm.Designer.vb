<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentForm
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PaymentTabs = New System.Windows.Forms.TabControl()
        Me.PaymentTab = New System.Windows.Forms.TabPage()
        Me.CreatedDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.PaymentGroup = New System.Windows.Forms.GroupBox()
        Me.CustomerNameCaptionLabel = New System.Windows.Forms.Label()
        Me.BalanceDueLabel = New System.Windows.Forms.Label()
        Me.BalanceDueCaptionLabel = New System.Windows.Forms.Label()
        Me.InvoiceIdLabel = New System.Windows.Forms.Label()
        Me.PaymentDateCaptionLabel = New System.Windows.Forms.Label()
        Me.NotesCaptionLabel = New System.Windows.Forms.Label()
        Me.CheckNumberCaptionLabel = New System.Windows.Forms.Label()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.CustomerIdCaptionLabel = New System.Windows.Forms.Label()
        Me.CustomerIdValueLabel = New System.Windows.Forms.Label()
        Me.CreatedDateCaptionLabel = New System.Windows.Forms.Label()
        Me.InvoiceIdCaptionLabel = New System.Windows.Forms.Label()
        Me.AmountTextBox = New System.Windows.Forms.TextBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.CheckNumberTextBox = New System.Windows.Forms.TextBox()
        Me.AmountCaptionLabel = New System.Windows.Forms.Label()
        Me.PaymentTermComboBox = New System.Windows.Forms.ComboBox()
        Me.PaymentTermCaptionLabel = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.ContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.PaymentTabs.SuspendLayout()
        Me.PaymentTab.SuspendLayout()
        Me.PaymentGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(339, 8)
        Me.CloseButton.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.PaymentTabs)
        Me.ContentPanel.Size = New System.Drawing.Size(420, 290)
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.SaveButton)
        Me.BottomPanel.Location = New System.Drawing.Point(0, 290)
        Me.BottomPanel.Size = New System.Drawing.Size(420, 40)
        Me.BottomPanel.TabIndex = 0
        Me.BottomPanel.Controls.SetChildIndex(Me.CloseButton, 0)
        Me.BottomPanel.Controls.SetChildIndex(Me.SaveButton, 0)
        '
        'PaymentTabs
        '
        Me.PaymentTabs.Controls.Add(Me.PaymentTab)
        Me.PaymentTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentTabs.Location = New System.Drawing.Point(0, 0)
        Me.PaymentTabs.Name = "PaymentTabs"
        Me.PaymentTabs.SelectedIndex = 0
        Me.PaymentTabs.Size = New System.Drawing.Size(420, 290)
        Me.PaymentTabs.TabIndex = 0
        '
        'PaymentTab
        '
        Me.PaymentTab.Controls.Add(Me.AmountCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.PaymentTermComboBox)
        Me.PaymentTab.Controls.Add(Me.PaymentTermCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.NotesCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.CheckNumberCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.CreatedDateCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.CreatedDatePicker)
        Me.PaymentTab.Controls.Add(Me.PaymentGroup)
        Me.PaymentTab.Controls.Add(Me.PaymentDateCaptionLabel)
        Me.PaymentTab.Controls.Add(Me.AmountTextBox)
        Me.PaymentTab.Controls.Add(Me.NotesTextBox)
        Me.PaymentTab.Controls.Add(Me.CheckNumberTextBox)
        Me.PaymentTab.Location = New System.Drawing.Point(4, 22)
        Me.PaymentTab.Name = "PaymentTab"
        Me.PaymentTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PaymentTab.Size = New System.Drawing.Size(412, 264)
        Me.PaymentTab.TabIndex = 0
        Me.PaymentTab.Text = "Payment"
        Me.PaymentTab.UseVisualStyleBackColor = True
        '
        'CreatedDatePicker
        '
        Me.CreatedDatePicker.Location = New System.Drawing.Point(10, 112)
        Me.CreatedDatePicker.Name = "CreatedDatePicker"
        Me.CreatedDatePicker.Size = New System.Drawing.Size(190, 20)
        Me.CreatedDatePicker.TabIndex = 0
        '
        'PaymentGroup
        '
        Me.PaymentGroup.BackColor = System.Drawing.Color.Transparent
        Me.PaymentGroup.Controls.Add(Me.CustomerIdValueLabel)
        Me.PaymentGroup.Controls.Add(Me.CustomerIdCaptionLabel)
        Me.PaymentGroup.Controls.Add(Me.CustomerNameLabel)
        Me.PaymentGroup.Controls.Add(Me.CustomerNameCaptionLabel)
        Me.PaymentGroup.Controls.Add(Me.BalanceDueLabel)
        Me.PaymentGroup.Controls.Add(Me.BalanceDueCaptionLabel)
        Me.PaymentGroup.Controls.Add(Me.InvoiceIdLabel)
        Me.PaymentGroup.Controls.Add(Me.InvoiceIdCaptionLabel)
        Me.PaymentGroup.Location = New System.Drawing.Point(3, 3)
        Me.PaymentGroup.Name = "PaymentGroup"
        Me.PaymentGroup.Size = New System.Drawing.Size(398, 84)
        Me.PaymentGroup.TabIndex = 5
        Me.PaymentGroup.TabStop = False
        Me.PaymentGroup.Text = "Invoice"
        '
        'CustomerIdValueLabel
        '
        Me.CustomerIdValueLabel.AutoSize = True
        Me.CustomerIdValueLabel.Location = New System.Drawing.Point(110, 62)
        Me.CustomerIdValueLabel.Name = "CustomerIdValueLabel"
        Me.CustomerIdValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomerIdValueLabel.TabIndex = 5
        '
        'CustomerIdCaptionLabel
        '
        Me.CustomerIdCaptionLabel.AutoSize = True
        Me.CustomerIdCaptionLabel.Location = New System.Drawing.Point(10, 62)
        Me.CustomerIdCaptionLabel.Name = "CustomerIdCaptionLabel"
        Me.CustomerIdCaptionLabel.Size = New System.Drawing.Size(68, 13)
        Me.CustomerIdCaptionLabel.TabIndex = 4
        Me.CustomerIdCaptionLabel.Text = "Customer ID:"
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.Location = New System.Drawing.Point(110, 40)
        Me.CustomerNameLabel.Name = "CustomerNameLabel"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(0, 13)
        Me.CustomerNameLabel.TabIndex = 3
        '
        'CustomerNameCaptionLabel
        '
        Me.CustomerNameCaptionLabel.AutoSize = True
        Me.CustomerNameCaptionLabel.Location = New System.Drawing.Point(10, 40)
        Me.CustomerNameCaptionLabel.Name = "CustomerNameCaptionLabel"
        Me.CustomerNameCaptionLabel.Size = New System.Drawing.Size(85, 13)
        Me.CustomerNameCaptionLabel.TabIndex = 2
        Me.CustomerNameCaptionLabel.Text = "Customer Name:"
        '
        'BalanceDueLabel
        '
        Me.BalanceDueLabel.AutoSize = True
        Me.BalanceDueLabel.Location = New System.Drawing.Point(310, 18)
        Me.BalanceDueLabel.Name = "BalanceDueLabel"
        Me.BalanceDueLabel.Size = New System.Drawing.Size(0, 13)
        Me.BalanceDueLabel.TabIndex = 7
        '
        'BalanceDueCaptionLabel
        '
        Me.BalanceDueCaptionLabel.AutoSize = True
        Me.BalanceDueCaptionLabel.Location = New System.Drawing.Point(230, 18)
        Me.BalanceDueCaptionLabel.Name = "BalanceDueCaptionLabel"
        Me.BalanceDueCaptionLabel.Size = New System.Drawing.Size(72, 13)
        Me.BalanceDueCaptionLabel.TabIndex = 6
        Me.BalanceDueCaptionLabel.Text = "Balance Due:"
        '
        'InvoiceIdLabel
        '
        Me.InvoiceIdLabel.AutoSize = True
        Me.InvoiceIdLabel.Location = New System.Drawing.Point(110, 18)
        Me.InvoiceIdLabel.Name = "InvoiceIdLabel"
        Me.InvoiceIdLabel.Size = New System.Drawing.Size(0, 13)
        Me.InvoiceIdLabel.TabIndex = 1
        '
        'InvoiceIdCaptionLabel
        '
        Me.InvoiceIdCaptionLabel.AutoSize = True
        Me.InvoiceIdCaptionLabel.Location = New System.Drawing.Point(10, 18)
        Me.InvoiceIdCaptionLabel.Name = "InvoiceIdCaptionLabel"
        Me.InvoiceIdCaptionLabel.Size = New System.Drawing.Size(62, 13)
        Me.InvoiceIdCaptionLabel.TabIndex = 0
        Me.InvoiceIdCaptionLabel.Text = "Invoice ID:"
        '
        'PaymentDateCaptionLabel
        '
        Me.PaymentDateCaptionLabel.AutoSize = True
        Me.PaymentDateCaptionLabel.Location = New System.Drawing.Point(10, 96)
        Me.PaymentDateCaptionLabel.Name = "PaymentDateCaptionLabel"
        Me.PaymentDateCaptionLabel.Size = New System.Drawing.Size(73, 13)
        Me.PaymentDateCaptionLabel.TabIndex = 6
        Me.PaymentDateCaptionLabel.Text = "Payment Date:"
        '
        'PaymentTermCaptionLabel
        '
        Me.PaymentTermCaptionLabel.AutoSize = True
        Me.PaymentTermCaptionLabel.Location = New System.Drawing.Point(215, 96)
        Me.PaymentTermCaptionLabel.Name = "PaymentTermCaptionLabel"
        Me.PaymentTermCaptionLabel.Size = New System.Drawing.Size(76, 13)
        Me.PaymentTermCaptionLabel.TabIndex = 8
        Me.PaymentTermCaptionLabel.Text = "Payment Term:"
        '
        'PaymentTermComboBox
        '
        Me.PaymentTermComboBox.FormattingEnabled = True
        Me.PaymentTermComboBox.Location = New System.Drawing.Point(215, 112)
        Me.PaymentTermComboBox.Name = "PaymentTermComboBox"
        Me.PaymentTermComboBox.Size = New System.Drawing.Size(190, 21)
        Me.PaymentTermComboBox.TabIndex = 2
        '
        'AmountCaptionLabel
        '
        Me.AmountCaptionLabel.AutoSize = True
        Me.AmountCaptionLabel.Location = New System.Drawing.Point(10, 140)
        Me.AmountCaptionLabel.Name = "AmountCaptionLabel"
        Me.AmountCaptionLabel.Size = New System.Drawing.Size(46, 13)
        Me.AmountCaptionLabel.TabIndex = 9
        Me.AmountCaptionLabel.Text = "Amount:"
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Location = New System.Drawing.Point(10, 156)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(190, 20)
        Me.AmountTextBox.TabIndex = 1
        '
        'CheckNumberCaptionLabel
        '
        Me.CheckNumberCaptionLabel.AutoSize = True
        Me.CheckNumberCaptionLabel.Location = New System.Drawing.Point(215, 140)
        Me.CheckNumberCaptionLabel.Name = "CheckNumberCaptionLabel"
        Me.CheckNumberCaptionLabel.Size = New System.Drawing.Size(81, 13)
        Me.CheckNumberCaptionLabel.TabIndex = 10
        Me.CheckNumberCaptionLabel.Text = "Check Number:"
        '
        'CheckNumberTextBox
        '
        Me.CheckNumberTextBox.Location = New System.Drawing.Point(215, 156)
        Me.CheckNumberTextBox.Name = "CheckNumberTextBox"
        Me.CheckNumberTextBox.Size = New System.Drawing.Size(190, 20)
        Me.CheckNumberTextBox.TabIndex = 3
        '
        'NotesCaptionLabel
        '
        Me.NotesCaptionLabel.AutoSize = True
        Me.NotesCaptionLabel.Location = New System.Drawing.Point(10, 184)
        Me.NotesCaptionLabel.Name = "NotesCaptionLabel"
        Me.NotesCaptionLabel.Size = New System.Drawing.Size(38, 13)
        Me.NotesCaptionLabel.TabIndex = 11
        Me.NotesCaptionLabel.Text = "Notes:"
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(10, 200)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Size = New System.Drawing.Size(395, 50)
        Me.NotesTextBox.TabIndex = 4
        '
        'CreatedDateCaptionLabel
        '
        Me.CreatedDateCaptionLabel.AutoSize = True
        Me.CreatedDateCaptionLabel.Location = New System.Drawing.Point(215, 184)
        Me.CreatedDateCaptionLabel.Name = "CreatedDateCaptionLabel"
        Me.CreatedDateCaptionLabel.Size = New System.Drawing.Size(73, 13)
        Me.CreatedDateCaptionLabel.TabIndex = 13
        Me.CreatedDateCaptionLabel.Text = "Created Date:"
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(258, 8)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'PaymentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(420, 330)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "PaymentForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.PaymentTabs.ResumeLayout(False)
        Me.PaymentTab.ResumeLayout(False)
        Me.PaymentTab.PerformLayout()
        Me.PaymentGroup.ResumeLayout(False)
        Me.PaymentGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents PaymentTabs As System.Windows.Forms.TabControl
    Friend WithEvents PaymentTab As System.Windows.Forms.TabPage
    Friend WithEvents PaymentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerIdValueLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerIdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNameLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceDueLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceDueCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceIdLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceIdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CheckNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentTermComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PaymentTermCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NotesCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CheckNumberCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CreatedDateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentDateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CreatedDatePicker As System.Windows.Forms.DateTimePicker
End Class
