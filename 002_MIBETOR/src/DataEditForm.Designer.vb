<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DataEditForm
    Inherits MainForm2

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CommToolStrip As System.Windows.Forms.ToolStrip
    Protected Friend WithEvents CloseButton As System.Windows.Forms.Button
    Protected Friend WithEvents ContentPanel As Panel
    Protected Friend WithEvents BottomPanel As Panel

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
            Me.ContentPanel = New System.Windows.Forms.Panel()
            Me.CommToolStrip = New System.Windows.Forms.ToolStrip()
            Me.BottomPanel = New System.Windows.Forms.Panel()
            Me.CloseButton = New System.Windows.Forms.Button()
            Me.BottomPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'ContentPanel
            '
            Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ContentPanel.Location = New System.Drawing.Point(0, 39)
            Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5, 6, 5, 0)
            Me.ContentPanel.Name = "pnlContent"
            Me.ContentPanel.Size = New System.Drawing.Size(1126, 634)
            Me.ContentPanel.TabIndex = 5
            '
            'CommToolStrip
            '
            Me.CommToolStrip.BackgroundImage = Resources2.ImageResource05
            Me.CommToolStrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
            Me.CommToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
            Me.CommToolStrip.ImageScalingSize = New System.Drawing.Size(32, 32)
            Me.CommToolStrip.Location = New System.Drawing.Point(0, 0)
            Me.CommToolStrip.Name = "tsComm"
            Me.CommToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
            Me.CommToolStrip.Size = New System.Drawing.Size(1172, 39)
            Me.CommToolStrip.TabIndex = 1
            Me.CommToolStrip.Text = "ToolStrip1"
            '
            'BottomPanel
            '
            Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
            Me.BottomPanel.Controls.Add(Me.CloseButton)
            Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.BottomPanel.Location = New System.Drawing.Point(0, 572)
            Me.BottomPanel.Padding = New System.Windows.Forms.Padding(0, 6, 5, 6)
            Me.BottomPanel.Name = "pnlBottom"
            Me.BottomPanel.Size = New System.Drawing.Size(1172, 62)
            Me.BottomPanel.TabIndex = 4
            '
            'CloseButton
            '
            Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CloseButton.Location = New System.Drawing.Point(527, 20)
            Me.CloseButton.Name = "cmdClose"
            Me.CloseButton.Size = New System.Drawing.Size(99, 35)
            Me.CloseButton.TabIndex = 4
            Me.CloseButton.Text = "關閉"
            Me.CloseButton.UseVisualStyleBackColor = True
            '
            'DataEditForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
            Me.CancelButton = Me.CloseButton
            Me.ClientSize = New System.Drawing.Size(1172, 634)
            Me.Controls.Add(Me.ContentPanel)
            Me.Controls.Add(Me.CommToolStrip)
            Me.Controls.Add(Me.BottomPanel)
            Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "_lF"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = ""
            Me.BottomPanel.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

End Class
