''' <summary>
''' Выполнение произвольной комманды
''' </summary>
Module AsyncLauncher

    ''' <param name="path">Путь к программе</param>
    Public Async Function StartProcessAsync(ByVal path As String) As Task
        Try
            ' Callers wait on the task from the UI thread, so the program is started here and the
            ' task is complete before they wait. Failures are reported, not rethrown.
            Process.Start(path)?.Dispose()
            Await Task.CompletedTask
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Function


End Module
