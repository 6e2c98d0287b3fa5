Option Compare Text

''' <summary>
''' Commands that sheet buttons hand to the add-in (ExecImeCommand). A command is queued and runs
''' after the macro call that queued it has returned, on the workbook that was active when it was
''' queued.
''' </summary>
Friend Module WorkbookRegistry

    ''' <summary>
    ''' Queues the command for the active workbook's dispatcher. The window given (or the main form
    ''' when it is IntPtr.Zero) runs it from its message queue, so Excel is no longer inside the
    ''' macro call when the command starts.
    ''' </summary>
    Friend Sub QueueNamedMacro(ByVal command As String, ByVal wParam As Integer, ByVal lParam As Integer, ByVal hWnd As IntPtr)
        Dim target As Control = Nothing
        Dim key As String

        If hWnd <> IntPtr.Zero Then target = Control.FromHandle(hWnd)
        If target Is Nothing Then target = AppModule.MainForm
        If target Is Nothing Then Exit Sub

        key = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveWorkbook)
        target.BeginInvoke(New AppModule.ErrorSink(Sub() RunNamedMacro(key, command, wParam, lParam)))
    End Sub

    ''' <summary>
    ''' Runs a queued command; a workbook that has been closed or was never registered meanwhile
    ''' drops it.
    ''' </summary>
    Private Sub RunNamedMacro(ByVal key As String, ByVal command As String, ByVal wParam As Integer, ByVal lParam As Integer)
        Try
            If ExcelExportHelper.ReportConfigs.ContainsWorkbook(key) Then
                ExcelExportHelper.ReportConfigs(key).ExportSheet(command, wParam, lParam)
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

End Module
