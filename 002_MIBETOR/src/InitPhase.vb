''' <summary>
''' The start-up phases run by RibbonCallbacks.InitializeWorkbookState.
''' </summary>
Friend Class InitPhase
    Friend Sub New()
    End Sub
    Friend Sub PrepareEnvironment()
    End Sub
    Friend Sub LoadResources()
    End Sub
    Friend Sub LoadSettings()
    End Sub
    Friend Sub LoadColumns()
    End Sub
    Friend Sub LoadReports()
    End Sub
End Class
