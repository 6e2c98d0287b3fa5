''' <summary>
''' Выполнение произвольной комманды
''' </summary>
Module AsyncLauncher

    ''' <param name="path">Путь к программе</param>
    Public Async Function StartProcessAsync(ByVal path As String) As Task
        Try
            ' Starts the program off the calling thread. Failures are reported, not rethrown.
            Await Task.Run(Sub() Process.Start(path))
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Function


End Module
