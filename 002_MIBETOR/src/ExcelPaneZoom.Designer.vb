<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ExcelPaneZoom
    Inherits MainForm2

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If Not _isDisposed Then
                _isDisposed = True
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents ImgIcon As PictureBox

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelPaneZoom))
        Me.ImgIcon = New PictureBox()
        CType(Me.ImgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.ImgIcon.BackColor = Color.DarkGreen
        Me.ImgIcon.BackgroundImage = Resources2.ImageResource30
        Me.ImgIcon.BackgroundImageLayout = ImageLayout.Center
        Me.ImgIcon.Cursor = Cursors.Default
        Me.ImgIcon.Dock = DockStyle.Fill
        Me.ImgIcon.Enabled = False
        Me.ImgIcon.Location = New Point(2, 2)
        Me.ImgIcon.Name = "imgIcon"
        Me.ImgIcon.Padding = New Padding(2)
        Me.ImgIcon.Size = New Size(152, 31)
        Me.ImgIcon.TabIndex = 0
        Me.ImgIcon.TabStop = False
        Me.AutoScaleDimensions = New SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.AutoValidate = AutoValidate.EnablePreventFocusChange
        Me.BackColor = Color.DarkOliveGreen
        Me.ClientSize = New Size(156, 35)
        Me.ControlBox = False
        Me.Controls.Add(Me.ImgIcon)
        Me.Cursor = Cursors.Default
        Me.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PRIRATEC"
        Me.Padding = New Padding(2)
        Me.RightToLeft = RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        CType(Me.ImgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
