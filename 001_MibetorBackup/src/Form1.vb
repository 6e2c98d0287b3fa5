''' <summary>
''' Empty form class; it declares no members and holds no behaviour of its own.
''' </summary>
Public Class Form1

End Class
