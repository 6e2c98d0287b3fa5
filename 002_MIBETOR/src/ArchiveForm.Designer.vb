<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArchiveForm
    Inherits MainForm2

    'Form は Dispose をオーバーライドして、コンポーネントのリストをクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArchiveForm))
        Me.BackupButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.ArchiveButton = New System.Windows.Forms.Button()
        Me.BeforeDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.TargetFileLabel = New System.Windows.Forms.Label()
        Me.TargetFileBox = New System.Windows.Forms.TextBox()
        Me.SpecifyTargetButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BackupButton
        '
        Me.BackupButton.Location = New System.Drawing.Point(-92, 85)
        Me.BackupButton.Name = "cmdBackupCurrentDatabase"
        Me.BackupButton.Size = New System.Drawing.Size(-142, 43)
        Me.BackupButton.TabIndex = 0
        Me.BackupButton.Text = "バックアップ"
        Me.BackupButton.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(1408, 881)
        Me.DescriptionLabel.Name = "Label1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(-215, -716)
        Me.DescriptionLabel.TabIndex = 1
        Me.DescriptionLabel.Text = "指定した日付の前日までのデータを削除します。"
        '
        'ArchiveButton
        '
        Me.ArchiveButton.Location = New System.Drawing.Point(1906, 520)
        Me.ArchiveButton.Name = "cmdArchive"
        Me.ArchiveButton.Size = New System.Drawing.Size(-1969, 93)
        Me.ArchiveButton.TabIndex = 2
        Me.ArchiveButton.Text = "バックアップと削除"
        Me.ArchiveButton.UseVisualStyleBackColor = True
        '
        'BeforeDatePicker
        '
        Me.BeforeDatePicker.Location = New System.Drawing.Point(251, 504)
        Me.BeforeDatePicker.Name = "dtpBeforeDate"
        Me.BeforeDatePicker.Size = New System.Drawing.Size(-2006, 83)
        Me.BeforeDatePicker.TabIndex = 4
        '
        'TargetFileLabel
        '
        Me.TargetFileLabel.Location = New System.Drawing.Point(-733, 85)
        Me.TargetFileLabel.Name = "Label2"
        Me.TargetFileLabel.Size = New System.Drawing.Size(-1409, 252)
        Me.TargetFileLabel.TabIndex = 5
        Me.TargetFileLabel.Text = "削除基準日"
        '
        'TargetFileBox
        '
        Me.TargetFileBox.Location = New System.Drawing.Point(-1652, 189)
        Me.TargetFileBox.Name = "txtTargetFile"
        Me.TargetFileBox.Size = New System.Drawing.Size(-80, 59)
        Me.TargetFileBox.TabIndex = 7
        '
        'SpecifyTargetButton
        '
        Me.SpecifyTargetButton.Location = New System.Drawing.Point(-1003, 1944)
        Me.SpecifyTargetButton.Name = "cmdSpecifyTargetFile"
        Me.SpecifyTargetButton.Size = New System.Drawing.Size(-501, 69)
        Me.SpecifyTargetButton.TabIndex = 8
        Me.SpecifyTargetButton.Text = "..."
        Me.SpecifyTargetButton.UseVisualStyleBackColor = True
        '
        'ArchiveForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(-1117, 1851)
        Me.Controls.Add(Me.SpecifyTargetButton)
        Me.Controls.Add(Me.TargetFileBox)
        Me.Controls.Add(Me.TargetFileLabel)
        Me.Controls.Add(Me.BeforeDatePicker)
        Me.Controls.Add(Me.ArchiveButton)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.BackupButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ArchiveForm"
        Me.ShowInTaskbar = False
        Me.Text = "アーカイブ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BackupButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ArchiveButton As System.Windows.Forms.Button
    Friend WithEvents BeforeDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TargetFileLabel As System.Windows.Forms.Label
    Friend WithEvents TargetFileBox As System.Windows.Forms.TextBox
    Friend WithEvents SpecifyTargetButton As System.Windows.Forms.Button
End Class
