<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm2
    Inherits System.Windows.Forms.Form

#Region " Código gerado pelo Windows Form Designer "

    'UserForm overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' OBSERVAÇÃO: o procedimento abaixo é exigido pelo Windows Form Designer
    ' Pode ser modificado usando o Windows Form Designer.  
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm2))
        Me.SuspendLayout()
        '
        'UserForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 367)
        Me.Icon = DirectCast(resources.GetObject("_Panel1.Icon"), System.Drawing.Icon)
        Me.Name = "UserForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Config. Compartilhadas"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
