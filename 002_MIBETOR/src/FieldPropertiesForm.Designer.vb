<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldPropertiesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FieldPropertiesForm))
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.Caption4Label = New System.Windows.Forms.Label()
        Me.FieldNameBox = New System.Windows.Forms.TextBox()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.Caption9Label = New System.Windows.Forms.Label()
        Me.FieldNameCaptionLabel = New System.Windows.Forms.Label()
        Me.TableNameLabel = New System.Windows.Forms.Label()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.FieldTypeBox = New System.Windows.Forms.ComboBox()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.NotesSizeLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Caption6Label = New System.Windows.Forms.Label()
        Me.Caption8Label = New System.Windows.Forms.Label()
        Me.FieldTypeCaptionLabel = New System.Windows.Forms.Label()
        Me.NotesScaleLabel = New System.Windows.Forms.Label()
        Me.NotesPrecisionLabel = New System.Windows.Forms.Label()
        Me.FieldAlignmentBox = New System.Windows.Forms.ComboBox()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.FieldScaleBox = New System.Windows.Forms.MaskedTextBox()
        Me.FieldSizeBox = New System.Windows.Forms.MaskedTextBox()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FieldScaleBox
        '
        Me.FieldScaleBox.Location = New System.Drawing.Point(247, 214)
        Me.FieldScaleBox.Mask = "99999"
        Me.FieldScaleBox.Name = "txtFieldScale"
        Me.FieldScaleBox.Size = New System.Drawing.Size(55, 21)
        Me.FieldScaleBox.TabIndex = 4
        '
        'FieldSizeBox
        '
        Me.FieldSizeBox.Location = New System.Drawing.Point(135, 214)
        Me.FieldSizeBox.Mask = "99999"
        Me.FieldSizeBox.Name = "txtFieldSize"
        Me.FieldSizeBox.Size = New System.Drawing.Size(55, 21)
        Me.FieldSizeBox.TabIndex = 3
        '
        'FieldTypeBox
        '
        Me.FieldTypeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldTypeBox.FormattingEnabled = True
        Me.FieldTypeBox.Location = New System.Drawing.Point(135, 174)
        Me.FieldTypeBox.Name = "cboFieldType"
        Me.FieldTypeBox.Size = New System.Drawing.Size(161, 20)
        Me.FieldTypeBox.TabIndex = 2
        '
        'FieldNameBox
        '
        Me.FieldNameBox.Location = New System.Drawing.Point(135, 137)
        Me.FieldNameBox.MaxLength = 50
        Me.FieldNameBox.Name = "txtFieldName"
        Me.FieldNameBox.Size = New System.Drawing.Size(55, 21)
        Me.FieldNameBox.TabIndex = 1
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(196, 219)
        Me.ScaleLabel.Name = "lblScale"
        Me.ScaleLabel.Size = New System.Drawing.Size(36, 12)
        Me.ScaleLabel.TabIndex = 0
        Me.ScaleLabel.Text = "Scale:"
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Location = New System.Drawing.Point(15, 220)
        Me.SizeLabel.Name = "lblSize"
        Me.SizeLabel.Size = New System.Drawing.Size(36, 12)
        Me.SizeLabel.TabIndex = 0
        Me.SizeLabel.Text = "Size:"
        '
        'FieldTypeCaptionLabel
        '
        Me.FieldTypeCaptionLabel.AutoSize = True
        Me.FieldTypeCaptionLabel.Location = New System.Drawing.Point(15, 179)
        Me.FieldTypeCaptionLabel.Name = "Label2"
        Me.FieldTypeCaptionLabel.Size = New System.Drawing.Size(47, 12)
        Me.FieldTypeCaptionLabel.TabIndex = 0
        Me.FieldTypeCaptionLabel.Text = "Format:"
        '
        'FieldNameCaptionLabel
        '
        Me.FieldNameCaptionLabel.AutoSize = True
        Me.FieldNameCaptionLabel.Location = New System.Drawing.Point(15, 142)
        Me.FieldNameCaptionLabel.Name = "Label1"
        Me.FieldNameCaptionLabel.Size = New System.Drawing.Size(29, 12)
        Me.FieldNameCaptionLabel.TabIndex = 0
        Me.FieldNameCaptionLabel.Text = "Title:"
        '
        'TableNameLabel
        '
        Me.TableNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.TableNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableNameLabel.Location = New System.Drawing.Point(56, 0)
        Me.TableNameLabel.Name = "lblDatabaseTableName"
        Me.TableNameLabel.Size = New System.Drawing.Size(822, 56)
        Me.TableNameLabel.TabIndex = 1
        Me.TableNameLabel.Text = "Column: "
        Me.TableNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.IconPictureBox.BackgroundImage = Resources2.ImageResource10
        Me.IconPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.IconPictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.IconPictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.IconPictureBox.Name = "PictureBox1"
        Me.IconPictureBox.Size = New System.Drawing.Size(56, 56)
        Me.IconPictureBox.TabIndex = 0
        Me.IconPictureBox.TabStop = False
        '
        'NotesSizeLabel
        '
        Me.NotesSizeLabel.AutoSize = True
        Me.NotesSizeLabel.Location = New System.Drawing.Point(293, 220)
        Me.NotesSizeLabel.Name = "lblNotesSize"
        Me.NotesSizeLabel.Size = New System.Drawing.Size(35, 12)
        Me.NotesSizeLabel.TabIndex = 8
        Me.NotesSizeLabel.Text = "label5"
        '
        'NotesScaleLabel
        '
        Me.NotesScaleLabel.AutoSize = True
        Me.NotesScaleLabel.Location = New System.Drawing.Point(309, 220)
        Me.NotesScaleLabel.Name = "lblNotesScale"
        Me.NotesScaleLabel.Size = New System.Drawing.Size(35, 12)
        Me.NotesScaleLabel.TabIndex = 9
        Me.NotesScaleLabel.Text = "label5"
        '
        'NotesPrecisionLabel
        '
        Me.NotesPrecisionLabel.AutoSize = True
        Me.NotesPrecisionLabel.Location = New System.Drawing.Point(374, 220)
        Me.NotesPrecisionLabel.Name = "lblNotesPrecision"
        Me.NotesPrecisionLabel.Size = New System.Drawing.Size(35, 12)
        Me.NotesPrecisionLabel.TabIndex = 10
        Me.NotesPrecisionLabel.Text = "label5"
        '
        'Caption9Label
        '
        Me.Caption9Label.AutoSize = True
        Me.Caption9Label.Location = New System.Drawing.Point(208, 251)
        Me.Caption9Label.Name = "Label9"
        Me.Caption9Label.Size = New System.Drawing.Size(41, 12)
        Me.Caption9Label.TabIndex = 6
        Me.Caption9Label.Text = "Label9"
        '
        'Caption8Label
        '
        Me.Caption8Label.AutoSize = True
        Me.Caption8Label.Location = New System.Drawing.Point(293, 251)
        Me.Caption8Label.Name = "Label8"
        Me.Caption8Label.Size = New System.Drawing.Size(41, 12)
        Me.Caption8Label.TabIndex = 5
        Me.Caption8Label.Text = "Label8"
        '
        'HelpButton
        '
        Me.HelpButton.DialogResult = System.Windows.Forms.DialogResult.None
        Me.HelpButton.Location = New System.Drawing.Point(757, 3)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.Size = New System.Drawing.Size(75, 23)
        Me.HelpButton.TabIndex = 0
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.HelpButton)
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Controls.Add(Me.CancelButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 246)
        Me.FooterPanel.Name = "Panel2"
        Me.FooterPanel.Size = New System.Drawing.Size(878, 30)
        Me.FooterPanel.TabIndex = 8
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(646, 3)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(446, 2)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HeaderPanel.Controls.Add(Me.TableNameLabel)
        Me.HeaderPanel.Controls.Add(Me.IconPictureBox)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(878, 56)
        Me.HeaderPanel.TabIndex = 7
        '
        'Caption4Label
        '
        Me.Caption4Label.AutoSize = True
        Me.Caption4Label.Location = New System.Drawing.Point(15, 101)
        Me.Caption4Label.Name = "Label4"
        Me.Caption4Label.Size = New System.Drawing.Size(53, 12)
        Me.Caption4Label.TabIndex = 14
        Me.Caption4Label.Text = "Position:"
        '
        'FieldAlignmentBox
        '
        Me.FieldAlignmentBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldAlignmentBox.FormattingEnabled = True
        Me.FieldAlignmentBox.Location = New System.Drawing.Point(135, 97)
        Me.FieldAlignmentBox.Name = "cboFieldAlignment"
        Me.FieldAlignmentBox.Size = New System.Drawing.Size(161, 20)
        Me.FieldAlignmentBox.TabIndex = 5
        '
        'Caption6Label
        '
        Me.Caption6Label.AutoSize = True
        Me.Caption6Label.Location = New System.Drawing.Point(15, 72)
        Me.Caption6Label.Name = "Label6"
        Me.Caption6Label.Size = New System.Drawing.Size(107, 12)
        Me.Caption6Label.TabIndex = 12
        Me.Caption6Label.Text = "Choose Cell Option:"
        '
        'FieldPropertiesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(878, 276)
        Me.Controls.Add(Me.Caption6Label)
        Me.Controls.Add(Me.FieldAlignmentBox)
        Me.Controls.Add(Me.Caption4Label)
        Me.Controls.Add(Me.FieldScaleBox)
        Me.Controls.Add(Me.FieldSizeBox)
        Me.Controls.Add(Me.FieldTypeBox)
        Me.Controls.Add(Me.FieldNameBox)
        Me.Controls.Add(Me.ScaleLabel)
        Me.Controls.Add(Me.SizeLabel)
        Me.Controls.Add(Me.FieldTypeCaptionLabel)
        Me.Controls.Add(Me.FieldNameCaptionLabel)
        Me.Controls.Add(Me.Caption9Label)
        Me.Controls.Add(Me.NotesSizeLabel)
        Me.Controls.Add(Me.NotesPrecisionLabel)
        Me.Controls.Add(Me.NotesScaleLabel)
        Me.Controls.Add(Me.Caption8Label)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FieldPropertiesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FieldScaleBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents FieldSizeBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents FieldTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents FieldNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents FieldTypeCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FieldNameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TableNameLabel As System.Windows.Forms.Label
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NotesSizeLabel As System.Windows.Forms.Label
    Friend WithEvents NotesScaleLabel As System.Windows.Forms.Label
    Friend WithEvents NotesPrecisionLabel As System.Windows.Forms.Label
    Friend WithEvents Caption9Label As System.Windows.Forms.Label
    Friend WithEvents Caption8Label As System.Windows.Forms.Label
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents Caption4Label As System.Windows.Forms.Label
    Friend WithEvents FieldAlignmentBox As System.Windows.Forms.ComboBox
    Friend WithEvents Caption6Label As System.Windows.Forms.Label
End Class
