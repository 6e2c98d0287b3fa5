<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashForm
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashForm))
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MoveTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoBox
        '
        Me.LogoBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LogoBox.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.LogoBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoBox.Name = "Image1"
        Me.LogoBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LogoBox.Size = New System.Drawing.Size(147, 147)
        Me.LogoBox.TabIndex = 0
        Me.LogoBox.TabStop = False
        '
        'CloseTimer
        '
        Me.CloseTimer.Enabled = True
        Me.CloseTimer.Interval = 2235
        '
        'MoveTimer
        '
        Me.MoveTimer.Enabled = True
        '
        'SplashForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkRed
        Me.ClientSize = New System.Drawing.Size(147, 147)
        Me.Controls.Add(Me.LogoBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents LogoBox As System.Windows.Forms.PictureBox

    Public WithEvents CloseTimer As System.Windows.Forms.Timer

    Public WithEvents MoveTimer As System.Windows.Forms.Timer
End Class
