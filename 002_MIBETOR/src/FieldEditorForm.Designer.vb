<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FieldEditorForm
    Inherits MainForm2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FieldEditorForm))
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TablePanel = New System.Windows.Forms.Panel()
        Me.TableNameLabel = New System.Windows.Forms.Label()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.DefaultValueLabel = New System.Windows.Forms.Label()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.FieldNameBox = New System.Windows.Forms.TextBox()
        Me.FieldTypeCombo = New System.Windows.Forms.ComboBox()
        Me.FieldSizeBox = New System.Windows.Forms.MaskedTextBox()
        Me.FieldScaleBox = New System.Windows.Forms.MaskedTextBox()
        Me.DefaultValueBox = New System.Windows.Forms.TextBox()
        Me.FieldNotesBox = New System.Windows.Forms.TextBox()
        Me.FieldCaptionBox = New System.Windows.Forms.TextBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.SizeHeaderLabel = New System.Windows.Forms.Label()
        Me.NotesPrecisionLabel = New System.Windows.Forms.Label()
        Me.NotesScaleLabel = New System.Windows.Forms.Label()
        Me.NotesSizeLabel = New System.Windows.Forms.Label()
        Me.NameHeaderLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.RemarksLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.TablePanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(467, 11)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(90, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "Define Column"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TablePanel
        '
        Me.TablePanel.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.TablePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TablePanel.Controls.Add(Me.TableNameLabel)
        Me.TablePanel.Controls.Add(Me.PreviewPicture)
        Me.TablePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TablePanel.Location = New System.Drawing.Point(0, 0)
        Me.TablePanel.Name = "Panel1"
        Me.TablePanel.Size = New System.Drawing.Size(614, 60)
        Me.TablePanel.TabIndex = 4
        '
        'TableNameLabel
        '
        Me.TableNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.TableNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableNameLabel.Location = New System.Drawing.Point(48, 0)
        Me.TableNameLabel.Name = "lblDatabaseTableName"
        Me.TableNameLabel.Size = New System.Drawing.Size(400, 13)
        Me.TableNameLabel.TabIndex = 1
        Me.TableNameLabel.Text = "EOS Table Name"
        Me.TableNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PreviewPicture
        '
        Me.PreviewPicture.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPicture.BackgroundImage = Resources2.ImageResource10
        Me.PreviewPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PreviewPicture.Dock = System.Windows.Forms.DockStyle.Left
        Me.PreviewPicture.Location = New System.Drawing.Point(0, 0)
        Me.PreviewPicture.Margin = New System.Windows.Forms.Padding(0)
        Me.PreviewPicture.Name = "PictureBox1"
        Me.PreviewPicture.Size = New System.Drawing.Size(48, 60)
        Me.PreviewPicture.TabIndex = 0
        Me.PreviewPicture.TabStop = False
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Location = New System.Drawing.Point(8, 68)
        Me.HeaderLabel.Name = "Label1"
        Me.HeaderLabel.Size = New System.Drawing.Size(73, 14)
        Me.HeaderLabel.TabIndex = 1
        Me.HeaderLabel.Text = "Field Name:"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(8, 110)
        Me.NameLabel.Name = "Label2"
        Me.NameLabel.Size = New System.Drawing.Size(73, 14)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Field Type:"
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Location = New System.Drawing.Point(8, 152)
        Me.SizeLabel.Name = "lblSize"
        Me.SizeLabel.Size = New System.Drawing.Size(73, 14)
        Me.SizeLabel.TabIndex = 3
        Me.SizeLabel.Text = "Size/Precision:"
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(8, 194)
        Me.ScaleLabel.Name = "lblScale"
        Me.ScaleLabel.Size = New System.Drawing.Size(73, 14)
        Me.ScaleLabel.TabIndex = 4
        Me.ScaleLabel.Text = "Scale:"
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(8, 236)
        Me.TypeLabel.Name = "Label5"
        Me.TypeLabel.Size = New System.Drawing.Size(73, 14)
        Me.TypeLabel.TabIndex = 5
        Me.TypeLabel.Text = "Default Value:"
        '
        'DefaultValueLabel
        '
        Me.DefaultValueLabel.AutoSize = True
        Me.DefaultValueLabel.Location = New System.Drawing.Point(8, 325)
        Me.DefaultValueLabel.Name = "Label6"
        Me.DefaultValueLabel.Size = New System.Drawing.Size(65, 14)
        Me.DefaultValueLabel.TabIndex = 6
        Me.DefaultValueLabel.Text = "Notes:"
        '
        'NotesLabel
        '
        Me.NotesLabel.AutoSize = True
        Me.NotesLabel.Location = New System.Drawing.Point(232, 367)
        Me.NotesLabel.Name = "Label7"
        Me.NotesLabel.Size = New System.Drawing.Size(13, 14)
        Me.NotesLabel.TabIndex = 7
        Me.NotesLabel.Text = ""
        '
        'FieldNameBox
        '
        Me.FieldNameBox.Location = New System.Drawing.Point(88, 68)
        Me.FieldNameBox.MaxLength = 128
        Me.FieldNameBox.Name = "txtFieldName"
        Me.FieldNameBox.Size = New System.Drawing.Size(448, 20)
        Me.FieldNameBox.TabIndex = 0
        '
        'FieldTypeCombo
        '
        Me.FieldTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldTypeCombo.FormattingEnabled = True
        Me.FieldTypeCombo.Location = New System.Drawing.Point(88, 110)
        Me.FieldTypeCombo.Name = "cboFieldType"
        Me.FieldTypeCombo.Size = New System.Drawing.Size(448, 20)
        Me.FieldTypeCombo.TabIndex = 1
        '
        'FieldSizeBox
        '
        Me.FieldSizeBox.Location = New System.Drawing.Point(88, 152)
        Me.FieldSizeBox.Mask = "99999"
        Me.FieldSizeBox.Name = "txtFieldSize"
        Me.FieldSizeBox.Size = New System.Drawing.Size(448, 20)
        Me.FieldSizeBox.TabIndex = 4
        '
        'FieldScaleBox
        '
        Me.FieldScaleBox.Location = New System.Drawing.Point(88, 194)
        Me.FieldScaleBox.Mask = "99"
        Me.FieldScaleBox.Name = "txtFieldScale"
        Me.FieldScaleBox.Size = New System.Drawing.Size(64, 20)
        Me.FieldScaleBox.TabIndex = 5
        '
        'DefaultValueBox
        '
        Me.DefaultValueBox.Location = New System.Drawing.Point(88, 236)
        Me.DefaultValueBox.Name = "txtFieldDefaultValue"
        Me.DefaultValueBox.Size = New System.Drawing.Size(448, 20)
        Me.DefaultValueBox.TabIndex = 2
        '
        'FieldNotesBox
        '
        Me.FieldNotesBox.Location = New System.Drawing.Point(80, 324)
        Me.FieldNotesBox.MaxLength = 4096
        Me.FieldNotesBox.Multiline = True
        Me.FieldNotesBox.Name = "txtFieldNotes"
        Me.FieldNotesBox.Size = New System.Drawing.Size(448, 96)
        Me.FieldNotesBox.TabIndex = 6
        '
        'FieldCaptionBox
        '
        Me.FieldCaptionBox.Location = New System.Drawing.Point(88, 278)
        Me.FieldCaptionBox.MaxLength = 256
        Me.FieldCaptionBox.Name = "txtFieldCaption"
        Me.FieldCaptionBox.Size = New System.Drawing.Size(448, 20)
        Me.FieldCaptionBox.TabIndex = 3
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(8, 278)
        Me.CaptionLabel.Name = "Label8"
        Me.CaptionLabel.Size = New System.Drawing.Size(73, 14)
        Me.CaptionLabel.TabIndex = 16
        Me.CaptionLabel.Text = "Caption:"
        '
        'SizeHeaderLabel
        '
        Me.SizeHeaderLabel.AutoSize = True
        Me.SizeHeaderLabel.Location = New System.Drawing.Point(160, 155)
        Me.SizeHeaderLabel.Name = "Label9"
        Me.SizeHeaderLabel.Size = New System.Drawing.Size(13, 14)
        Me.SizeHeaderLabel.TabIndex = 0
        Me.SizeHeaderLabel.Text = ""
        '
        'NotesPrecisionLabel
        '
        Me.NotesPrecisionLabel.AutoSize = True
        Me.NotesPrecisionLabel.Location = New System.Drawing.Point(8, 316)
        Me.NotesPrecisionLabel.Name = "lblNotesPrecision"
        Me.NotesPrecisionLabel.Size = New System.Drawing.Size(49, 14)
        Me.NotesPrecisionLabel.TabIndex = 19
        Me.NotesPrecisionLabel.Text = "Precision"
        '
        'NotesScaleLabel
        '
        Me.NotesScaleLabel.AutoSize = True
        Me.NotesScaleLabel.Location = New System.Drawing.Point(128, 316)
        Me.NotesScaleLabel.Name = "lblNotesScale"
        Me.NotesScaleLabel.Size = New System.Drawing.Size(41, 14)
        Me.NotesScaleLabel.TabIndex = 18
        Me.NotesScaleLabel.Text = "Scale"
        '
        'NotesSizeLabel
        '
        Me.NotesSizeLabel.AutoSize = True
        Me.NotesSizeLabel.Location = New System.Drawing.Point(336, 316)
        Me.NotesSizeLabel.Name = "lblNotesSize"
        Me.NotesSizeLabel.Size = New System.Drawing.Size(41, 14)
        Me.NotesSizeLabel.TabIndex = 20
        Me.NotesSizeLabel.Text = "Size"
        '
        'NameHeaderLabel
        '
        Me.NameHeaderLabel.AutoSize = True
        Me.NameHeaderLabel.Location = New System.Drawing.Point(336, 185)
        Me.NameHeaderLabel.Name = "Label3"
        Me.NameHeaderLabel.Size = New System.Drawing.Size(0, 14)
        Me.NameHeaderLabel.TabIndex = 0
        Me.NameHeaderLabel.Text = ""
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 368)
        Me.DescriptionLabel.Name = "Label10"
        Me.DescriptionLabel.Size = New System.Drawing.Size(73, 14)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "Note:"
        '
        'RemarksLabel
        '
        Me.RemarksLabel.AutoSize = True
        Me.RemarksLabel.Location = New System.Drawing.Point(48, 13)
        Me.RemarksLabel.Name = "Label11"
        Me.RemarksLabel.Size = New System.Drawing.Size(130, 14)
        Me.RemarksLabel.TabIndex = 20
        Me.RemarksLabel.Text = "Define a database column."
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.OkButton)
        Me.ButtonPanel.Controls.Add(Me.HelpButton)
        Me.ButtonPanel.Controls.Add(Me.CancelButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 521)
        Me.ButtonPanel.Name = "Panel2"
        Me.ButtonPanel.Size = New System.Drawing.Size(620, 46)
        Me.ButtonPanel.TabIndex = 2
        '
        'HelpButton
        '
        Me.HelpButton.DialogResult = System.Windows.Forms.DialogResult.None
        Me.HelpButton.Location = New System.Drawing.Point(69, 11)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(61, 23)
        Me.HelpButton.TabIndex = 2
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(322, 11)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.Size = New System.Drawing.Size(90, 23)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'DefineColumn
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScroll = True
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(614, 567)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.RemarksLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.NameHeaderLabel)
        Me.Controls.Add(Me.NotesSizeLabel)
        Me.Controls.Add(Me.NotesScaleLabel)
        Me.Controls.Add(Me.NotesPrecisionLabel)
        Me.Controls.Add(Me.SizeHeaderLabel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.FieldCaptionBox)
        Me.Controls.Add(Me.DefaultValueBox)
        Me.Controls.Add(Me.FieldNotesBox)
        Me.Controls.Add(Me.NotesLabel)
        Me.Controls.Add(Me.DefaultValueLabel)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.ScaleLabel)
        Me.Controls.Add(Me.SizeLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.FieldScaleBox)
        Me.Controls.Add(Me.FieldSizeBox)
        Me.Controls.Add(Me.FieldTypeCombo)
        Me.Controls.Add(Me.FieldNameBox)
        Me.Controls.Add(Me.TablePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DefineColumn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ButtonPanel.ResumeLayout(False)
        Me.TablePanel.ResumeLayout(False)
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultValueLabel As System.Windows.Forms.Label
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents FieldNameBox As System.Windows.Forms.TextBox
    Friend WithEvents FieldTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FieldSizeBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents FieldScaleBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DefaultValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FieldNotesBox As System.Windows.Forms.TextBox
    Friend WithEvents TablePanel As System.Windows.Forms.Panel
    Friend WithEvents TableNameLabel As System.Windows.Forms.Label
    Friend WithEvents FieldCaptionBox As System.Windows.Forms.TextBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SizeHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents NotesPrecisionLabel As System.Windows.Forms.Label
    Friend WithEvents NotesScaleLabel As System.Windows.Forms.Label
    Friend WithEvents NotesSizeLabel As System.Windows.Forms.Label
    Friend WithEvents NameHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents RemarksLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
End Class
