<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentDialog
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DateCaptionLabel = New System.Windows.Forms.Label()
        Me.CustomerCaptionLabel = New System.Windows.Forms.Label()
        Me.IdCaptionLabel = New System.Windows.Forms.Label()
        Me.CreditCaptionLabel = New System.Windows.Forms.Label()
        Me.InvoiceCaptionLabel = New System.Windows.Forms.Label()
        Me.BalanceCaptionLabel = New System.Windows.Forms.Label()
        Me.AmountCaptionLabel = New System.Windows.Forms.Label()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.CustomerIdLabel = New System.Windows.Forms.Label()
        Me.AvailableCreditLabel = New System.Windows.Forms.Label()
        Me.InvoiceIdLabel = New System.Windows.Forms.Label()
        Me.BalanceDueLabel = New System.Windows.Forms.Label()
        Me.AmountTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.NotesCaption = New System.Windows.Forms.Label()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.TopPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateCaptionLabel
        '
        Me.DateCaptionLabel.AutoSize = True
        Me.DateCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateCaptionLabel.Location = New System.Drawing.Point(3, 14)
        Me.DateCaptionLabel.Name = "DateCaptionLabel"
        Me.DateCaptionLabel.Size = New System.Drawing.Size(33, 13)
        Me.DateCaptionLabel.TabIndex = 0
        Me.DateCaptionLabel.Text = "Date:"
        '
        'CustomerCaptionLabel
        '
        Me.CustomerCaptionLabel.AutoSize = True
        Me.CustomerCaptionLabel.Location = New System.Drawing.Point(57, 80)
        Me.CustomerCaptionLabel.Name = "CustomerCaptionLabel"
        Me.CustomerCaptionLabel.Size = New System.Drawing.Size(54, 13)
        Me.CustomerCaptionLabel.TabIndex = 1
        Me.CustomerCaptionLabel.Text = "Customer:"
        '
        'IdCaptionLabel
        '
        Me.IdCaptionLabel.AutoSize = True
        Me.IdCaptionLabel.Location = New System.Drawing.Point(43, 102)
        Me.IdCaptionLabel.Name = "IdCaptionLabel"
        Me.IdCaptionLabel.Size = New System.Drawing.Size(68, 13)
        Me.IdCaptionLabel.TabIndex = 2
        Me.IdCaptionLabel.Text = "Customer ID:"
        '
        'CreditCaptionLabel
        '
        Me.CreditCaptionLabel.AutoSize = True
        Me.CreditCaptionLabel.Location = New System.Drawing.Point(22, 124)
        Me.CreditCaptionLabel.Name = "CreditCaptionLabel"
        Me.CreditCaptionLabel.Size = New System.Drawing.Size(89, 13)
        Me.CreditCaptionLabel.TabIndex = 3
        Me.CreditCaptionLabel.Text = "Available Credit:"
        '
        'InvoiceCaptionLabel
        '
        Me.InvoiceCaptionLabel.AutoSize = True
        Me.InvoiceCaptionLabel.Location = New System.Drawing.Point(64, 146)
        Me.InvoiceCaptionLabel.Name = "InvoiceCaptionLabel"
        Me.InvoiceCaptionLabel.Size = New System.Drawing.Size(47, 13)
        Me.InvoiceCaptionLabel.TabIndex = 4
        Me.InvoiceCaptionLabel.Text = "Invoice:"
        '
        'BalanceCaptionLabel
        '
        Me.BalanceCaptionLabel.AutoSize = True
        Me.BalanceCaptionLabel.Location = New System.Drawing.Point(39, 168)
        Me.BalanceCaptionLabel.Name = "BalanceCaptionLabel"
        Me.BalanceCaptionLabel.Size = New System.Drawing.Size(72, 13)
        Me.BalanceCaptionLabel.TabIndex = 5
        Me.BalanceCaptionLabel.Text = "Balance Due:"
        '
        'AmountCaptionLabel
        '
        Me.AmountCaptionLabel.AutoSize = True
        Me.AmountCaptionLabel.Location = New System.Drawing.Point(65, 192)
        Me.AmountCaptionLabel.Name = "AmountCaptionLabel"
        Me.AmountCaptionLabel.Size = New System.Drawing.Size(46, 13)
        Me.AmountCaptionLabel.TabIndex = 6
        Me.AmountCaptionLabel.Text = "Amount:"
        Me.CustomerNameLabel.BackColor = System.Drawing.Color.Transparent
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.Location = New System.Drawing.Point(96, 14)
        Me.CustomerNameLabel.Name = "CustomerNameLabel"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(276, 13)
        Me.CustomerNameLabel.TabIndex = 7
        Me.CustomerNameLabel.Text = "CustomerName"
        Me.CustomerIdLabel.AutoSize = True
        '
        'CustomerIdLabel
        '
        Me.CustomerIdLabel.Location = New System.Drawing.Point(120, 102)
        Me.CustomerIdLabel.Name = "CustomerIdLabel"
        Me.CustomerIdLabel.Size = New System.Drawing.Size(62, 13)
        Me.CustomerIdLabel.TabIndex = 8
        Me.CustomerIdLabel.Text = "CustomerID"
        '
        'AvailableCreditLabel
        '
        Me.AvailableCreditLabel.AutoSize = True
        Me.AvailableCreditLabel.Location = New System.Drawing.Point(121, 124)
        Me.AvailableCreditLabel.Name = "AvailableCreditLabel"
        Me.AvailableCreditLabel.Size = New System.Drawing.Size(67, 13)
        Me.AvailableCreditLabel.TabIndex = 9
        Me.AvailableCreditLabel.Text = "0.00"
        '
        'InvoiceIdLabel
        '
        Me.InvoiceIdLabel.AutoSize = True
        Me.InvoiceIdLabel.Location = New System.Drawing.Point(120, 146)
        Me.InvoiceIdLabel.Name = "InvoiceIdLabel"
        Me.InvoiceIdLabel.Size = New System.Drawing.Size(54, 13)
        Me.InvoiceIdLabel.TabIndex = 10
        Me.InvoiceIdLabel.Text = "InvoiceID"
        '
        'BalanceDueLabel
        '
        Me.BalanceDueLabel.AutoSize = True
        Me.BalanceDueLabel.Location = New System.Drawing.Point(121, 168)
        Me.BalanceDueLabel.Name = "BalanceDueLabel"
        Me.BalanceDueLabel.Size = New System.Drawing.Size(67, 13)
        Me.BalanceDueLabel.TabIndex = 11
        Me.BalanceDueLabel.Text = "0.00"
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Location = New System.Drawing.Point(120, 189)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(100, 20)
        Me.AmountTextBox.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(195, 8)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(276, 8)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(120, 215)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(252, 66)
        Me.NotesTextBox.TabIndex = 2
        '
        'NotesCaption
        '
        Me.NotesCaption.AutoSize = True
        Me.NotesCaption.Location = New System.Drawing.Point(73, 218)
        Me.NotesCaption.Name = "NotesCaption"
        Me.NotesCaption.Size = New System.Drawing.Size(38, 13)
        Me.NotesCaption.TabIndex = 16
        Me.NotesCaption.Text = "Notes:"
        '
        'TopPanel
        '
        Me.TopPanel.BackgroundImage = Resources2.ImageResource04
        Me.TopPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TopPanel.Controls.Add(Me.DateCaptionLabel)
        Me.TopPanel.Controls.Add(Me.CustomerNameLabel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(384, 40)
        Me.TopPanel.TabIndex = 17
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 290)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(384, 40)
        Me.BottomPanel.TabIndex = 18
        '
        'DatePicker
        '
        Me.DatePicker.Location = New System.Drawing.Point(120, 52)
        Me.DatePicker.Name = "DatePicker"
        Me.DatePicker.Size = New System.Drawing.Size(120, 20)
        Me.DatePicker.TabIndex = 0
        '
        'PaymentDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(384, 330)
        Me.Controls.Add(Me.DatePicker)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.NotesCaption)
        Me.Controls.Add(Me.NotesTextBox)
        Me.Controls.Add(Me.AmountTextBox)
        Me.Controls.Add(Me.BalanceDueLabel)
        Me.Controls.Add(Me.InvoiceIdLabel)
        Me.Controls.Add(Me.AvailableCreditLabel)
        Me.Controls.Add(Me.CustomerIdLabel)
        Me.Controls.Add(Me.AmountCaptionLabel)
        Me.Controls.Add(Me.BalanceCaptionLabel)
        Me.Controls.Add(Me.InvoiceCaptionLabel)
        Me.Controls.Add(Me.CreditCaptionLabel)
        Me.Controls.Add(Me.IdCaptionLabel)
        Me.Controls.Add(Me.CustomerCaptionLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PaymentDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Apply Payment"
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents IdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CreditCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents AmountCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNameLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerIdLabel As System.Windows.Forms.Label
    Friend WithEvents AvailableCreditLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceIdLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceDueLabel As System.Windows.Forms.Label
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesCaption As System.Windows.Forms.Label
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
End Class
