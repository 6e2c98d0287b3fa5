''' <summary>
''' TODO(forms helper): what ExportForm's Events._cDA does.
''' </summary>
Friend Class EventSource
    Friend Sub _cDA(batchSize As Short, retryCount As UInteger, maxRetries As UInteger, owner As Form, kind As Object, name As Object)
    End Sub
End Class
