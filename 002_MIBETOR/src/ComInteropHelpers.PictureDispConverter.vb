' Converts a System.Drawing.Image into a COM picture object by subclassing AxHost to reach its
' protected shared conversion method.
Partial Friend Class ComInteropHelpers
    Friend Class PictureDispConverter : Inherits System.Windows.Forms.AxHost
        Private Sub New()
            MyBase.New("")
        End Sub
        Public Shared Function ToPictureDisp(ByVal img As System.Drawing.Image) As Object
            Return GetIPictureDispFromPicture(img)
        End Function
    End Class
End Class
