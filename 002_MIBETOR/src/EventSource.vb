''' <summary>
''' The event source that ExportForm (Events) and CaseInsensitiveMatchers (ViewEvents) hold.
''' No code handles an event of it and nothing reads what _cDA is given, so _cDA keeps nothing.
''' </summary>
Friend Class EventSource
    Friend Sub _cDA(batchSize As Short, retryCount As UInteger, maxRetries As UInteger, owner As Form, kind As Object, name As Object)
    End Sub
End Class
