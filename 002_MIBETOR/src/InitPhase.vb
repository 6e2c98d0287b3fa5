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
    ''' Registers every open workbook of the add-in (one with the settings sheet), so each gets its
    ''' controller (ReportConfigs).
    ''' </summary>
    Friend Sub LoadReports()
        If ExcelExportHelper.ReportConfigs Is Nothing Then
            ExcelExportHelper.ReportConfigs = New WorkbookConfigs()
        End If
        For Each book As Workbook In ExcelExportHelper.ExcelApplication.Workbooks
            Try
                If HasSettingsSheet(book) Then
                    ExcelExportHelper.ReportConfigs.Register(WorkbookPathHelper.GetWorkbookFileName(book))
                End If
            Catch ex As Exception
                AppModule.FormatErrorMessage(0, ex, book.Name, False)
            End Try
        Next
    End Sub

    Friend Shared Function HasSettingsSheet(ByVal book As Workbook) As Boolean
        For Each sheet As Worksheet In book.Worksheets
            If StrComp(sheet.Name, ExcelExportHelper.SheetName, CompareMethod.Text) = 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The tables ColumnMetadataImporter loads, in the order it adds them ("C_b" first).
    ''' </summary>
    Private Function DatabaseTableNames() As String()
        Return New String() {"C_b", "C_c", "C_d", "C_e", "C_f", "C_ff", "C_g", "C_ax", "C_a", "C_z", "C_w", "C_v", "C_h", "C_s", "C_k", "C_l", "C_n", "Counter"}
    End Function

End Class
