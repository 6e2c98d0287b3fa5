<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateRangeDialog
    Inherits MainForm2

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
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.EndLabel = New System.Windows.Forms.Label()
        Me.StartPicker = New System.Windows.Forms.DateTimePicker()
        Me.EndPicker = New System.Windows.Forms.DateTimePicker()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'StartLabel
        '
        Me.StartLabel.AutoSize = True
        Me.StartLabel.Location = New System.Drawing.Point(12, 93)
        Me.StartLabel.Name = "Label1"
        Me.StartLabel.Size = New System.Drawing.Size(85, 13)
        Me.StartLabel.TabIndex = 0
        Me.StartLabel.Text = "Period &From ..."
        '
        'EndLabel
        '
        Me.EndLabel.AutoSize = True
        Me.EndLabel.Location = New System.Drawing.Point(12, 158)
        Me.EndLabel.Name = "Label2"
        Me.EndLabel.Size = New System.Drawing.Size(72, 13)
        Me.EndLabel.TabIndex = 1
        Me.EndLabel.Text = "Period &To ..."
        '
        'StartPicker
        '
        Me.StartPicker.Location = New System.Drawing.Point(12, 109)
        Me.StartPicker.Name = "txtStart"
        Me.StartPicker.Size = New System.Drawing.Size(189, 20)
        Me.StartPicker.TabIndex = 0
        '
        'EndPicker
        '
        Me.EndPicker.Location = New System.Drawing.Point(12, 174)
        Me.EndPicker.Name = "txtEnd"
        Me.EndPicker.Size = New System.Drawing.Size(189, 20)
        Me.EndPicker.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(12, 231)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 27)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(126, 231)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 27)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.Text = "Cance&l"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'PromptLabel
        '
        Me.PromptLabel.AutoSize = True
        Me.PromptLabel.Location = New System.Drawing.Point(12, 4)
        Me.PromptLabel.Name = "Label3"
        Me.PromptLabel.Size = New System.Drawing.Size(189, 79)
        Me.PromptLabel.TabIndex = 6
        Me.PromptLabel.Text = "Page 74 - Set the Rotations Period to view within a specified date range:"
        '
        'DateRangeDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(211, 267)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.EndPicker)
        Me.Controls.Add(Me.StartPicker)
        Me.Controls.Add(Me.EndLabel)
        Me.Controls.Add(Me.StartLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FMONTHSERIES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Period"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StartLabel As System.Windows.Forms.Label
    Friend WithEvents EndLabel As System.Windows.Forms.Label
    Friend WithEvents StartPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
End Class
