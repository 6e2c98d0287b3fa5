''' <summary>
''' Declared without members; Functions requires AppModule.MainForm set before running anything.
''' </summary>
Friend Class MainForm

End Class
