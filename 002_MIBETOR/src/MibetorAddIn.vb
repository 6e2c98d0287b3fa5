Imports ExcelDna.Integration
Imports NetOffice.ExcelApi

''' <summary>
''' The add-in's start: the host calls AutoOpen once when it loads the add-in and AutoClose when it
''' unloads it.
''' </summary>
Public Class MibetorAddIn
    Implements IExcelAddIn

    Public Sub AutoOpen() Implements IExcelAddIn.AutoOpen
        Dim version As Integer
        Dim bitness As Integer
        Dim excelPath As String = ""
        Dim dataFolder As String

        ExcelExportHelper.ExcelApplication = New Application(Nothing, ExcelDnaUtil.Application)
        ExcelInfoReader.ReadExcelInfo(version, bitness, excelPath)
        AppModule.TimeoutSeconds = version

        ' Settings, data, templates and the log live under the user's application data, in the
        ' folder that SettingsStore names ConfigPath.
        AppModule.DefaultCaption = "MIBETOR"
        AppModule.InitialToken = "MIBETOR"
        AppModule.HostName = "Data"
        dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & AppModule.InitialToken & "\" & AppModule.HostName & "\"
        IO.Directory.CreateDirectory(dataFolder)
        AppModule.RetryLabel = dataFolder
        IO.Directory.CreateDirectory(dataFolder & "Log")
        AppModule.ErrorLog = New LogWriter(0, dataFolder, "Log")
        AppModule.LogFileName = AppModule.ErrorLog.GetFilePath()
        AppModule.RemoteAddress = "taskPane"
        AppModule.UserName = Environment.UserName
        AppModule.ScaleFactor = 100
        AppModule.OpacityRatio = 100

        ' Invoke needs the main form's handle before the first message or status text.
        AppModule.MainForm = New MainForm()
        Dim handle As IntPtr = AppModule.MainForm.Handle

        ExcelExportHelper.IsExporting = True
        Call New RibbonCallbacks().InitializeWorkbookState()

        Call New SplashForm().Show()

        ' InitializeWorkbookState registered the open workbooks. A workbook's own window events
        ' build its task pane; the one active now gets it here.
        Dim active As Workbook = ExcelExportHelper.ExcelApplication.ActiveWorkbook
        If active IsNot Nothing AndAlso ExcelExportHelper.ReportConfigs.ContainsWorkbook(WorkbookPathHelper.GetWorkbookFileName(active)) Then
            ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(active)).EnsureTaskPane(ExcelExportHelper.ExcelApplication.ActiveWindow)
        End If
        AddHandler ExcelExportHelper.ExcelApplication.WorkbookOpenEvent, AddressOf OnWorkbookOpen
    End Sub

    ''' <summary>
    ''' A workbook opened later is registered as the ones open at start are.
    ''' </summary>
    Private Sub OnWorkbookOpen(book As Workbook)
        If InitPhase.HasSettingsSheet(book) Then
            ExcelExportHelper.ReportConfigs.Register(WorkbookPathHelper.GetWorkbookFileName(book))
        End If
    End Sub

    Public Sub AutoClose() Implements IExcelAddIn.AutoClose
        ExcelExportHelper.IsExporting = False
    End Sub

End Class
