Imports NetOffice.ExcelApi

''' <summary>
''' The start-up phases that RibbonCallbacks.InitializeWorkbookState runs in order: the first two
''' before the global settings exist, the last three after AppModule.ActiveConfig is set.
''' </summary>
Friend Class InitPhase

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' The data folder and its default mail templates.
    ''' </summary>
    Friend Sub PrepareEnvironment()
        ExcelExportHelper.CheckEnvironment()
    End Sub

    ''' <summary>
    ''' The table names of a workbook database: the tables of the add-in's database template.
    ''' </summary>
    Friend Sub LoadResources()
        ExcelExportHelper.MessageTexts = DatabaseTableNames()
    End Sub

    ''' <summary>
    ''' Settings the rest of the add-in reads from AppModule: the data folder falls back to the
    ''' settings' per-user folder.
    ''' </summary>
    Friend Sub LoadSettings()
        If AppModule.RetryLabel = "" Then
            AppModule.RetryLabel = AppModule.ActiveConfig.ConfigPath
        End If
    End Sub

    ''' <summary>
    ''' The ribbon controls that are shown only outside edit mode.
    ''' </summary>
    Friend Sub LoadColumns()
        ExcelExportHelper.ColumnHeaders = New String() {}
    End Sub

    ''' <summary>
    ''' Registers every open workbook, so each gets its controller (ReportConfigs).
    ''' </summary>
    Friend Sub LoadReports()
        If ExcelExportHelper.ReportConfigs Is Nothing Then
            ExcelExportHelper.ReportConfigs = New WorkbookConfigs()
        End If
        For Each book As Workbook In ExcelExportHelper.ExcelApplication.Workbooks
            Try
                ExcelExportHelper.ReportConfigs.Register(WorkbookPathHelper.GetWorkbookFileName(book))
            Catch ex As Exception
                AppModule.FormatErrorMessage(0, ex, book.Name, False)
            End Try
        Next
    End Sub

    Private Function DatabaseTableNames() As String()
        Return New String() {}
    End Function

End Class
