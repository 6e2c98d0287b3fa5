' Cancels normal startup and runs one backup in its place, so the application ends without opening
' a form.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            e.Cancel = True
            Global.MibetorBackup.mBackupProc.ExecuteBackup()
        End Sub

    End Class

End Namespace
