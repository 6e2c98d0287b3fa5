<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEditForm
    Inherits DataEditForm

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
