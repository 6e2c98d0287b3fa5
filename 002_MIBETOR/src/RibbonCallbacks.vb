' Handles the Excel add-in's ribbon callbacks: one-time startup loading, the image, enabled,
' pressed and checked queries, and the toggle and button actions. InitializeWorkbookState builds
' AppModule.ActiveConfig and creates the ExcelExportHelper.ApplicationStates stack.
' OnButtonClicked pushes onto that stack later, so it relies on that stack already existing. Most
' callbacks find the active sheet's workbook, turn it into a file name and look that name up in
' ExcelExportHelper.ReportConfigs. Any id a callback does not match falls back to Nothing, False
' or no action. Under Option Compare Text, every string comparison and Select Case on control ids
' ignores case.
Option Compare Text

Imports System.Drawing
Imports NetOffice.ExcelApi
Imports NetOffice.OfficeApi

Friend Class RibbonCallbacks

    ''' <summary>
    ''' Does anything only when ExcelExportHelper.IsExporting is set. It turns off events, screen
    ''' updating and alerts, then runs the load phases in a fixed order. ActiveConfig is assigned
    ''' between LoadResources and LoadSettings, so LoadSettings, LoadColumns and LoadReports run
    ''' only once the store exists. If any phase throws, the later phases and the backup check are
    ''' skipped and the error is reported.
    ''' </summary>
    Friend Sub InitializeWorkbookState()
        If ExcelExportHelper.IsExporting Then
            ' A fresh stack replaces any earlier one, so states still pushed on a previous stack
            ' are discarded rather than popped.
            ExcelExportHelper.ApplicationStates = New ExcelStateStack(0)
            Try
                ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {
                    New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False),
                    New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
                    New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, False)
                })
                Dim phase As InitPhase = New InitPhase()
                phase.PrepareEnvironment()
                phase.LoadResources()
                ' By the time the store is built, loaded is always True, so SettingsStore never
                ' receives False from here.
                Dim loaded As Boolean = False
                loaded = True
                ' The records are built before the store, because the SettingsStore constructor
                ' takes them.
                Dim records As List(Of AppConstants.ItemRecord) = RecordBuilder.BuildRecords()
                AppModule.ActiveConfig = New SettingsStore(loaded, AppModule.InitialToken, AppModule.HostName, records)
                phase.LoadSettings()
                phase.LoadColumns()
                phase.LoadReports()
                ' Backup scheduling runs only while the BackupScheduled flag is False. The flag
                ' becomes True only after ApplySchedule returns without throwing.
                If AppModule.ActiveConfig(AppConstants.SettingKey.BackupScheduled) = False Then
                    Try
                        ' The empty Catch swallows scheduler failures. The flag then stays False,
                        ' so the next initialization tries to schedule again.
                        Dim scheduler As BackupScheduler = New BackupScheduler()
                        scheduler.ApplySchedule()
                        AppModule.ActiveConfig(AppConstants.SettingKey.BackupScheduled) = True
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
                ' Errors are reported through FormatErrorMessage and not rethrown, so the caller
                ' sees a normal return.
                AppModule.FormatErrorMessage(0, ex, "", False)
            Finally
                ' This restores the events, screen updating and alert options pushed above,
                ' even when a load phase throws.
                ExcelExportHelper.ApplicationStates.PopState()
            End Try
            ' This is set after the Finally, so it is True even when a load phase failed and was
            ' caught.
            ExcelExportHelper.IsInitialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when RibbonUi is not yet set or the id is unknown. Because comparison is
    ''' case-insensitive, an id such as "ExportExcel" gets the same image as "exportExcel".
    ''' </summary>
    Public Function GetImage(control As IRibbonControl) As Image
        If AppModule.RibbonUi IsNot Nothing Then
            Dim controlId As String = control.Id
            Select Case controlId
                Case "exportExcel"
                    Return Resources2.ImageResource40
                Case "manageColumnPrompt"
                    Return Resources2.ImageResource52
                Case "manageCurrentUserFolder"
                    Return Resources2.ImageResource46
                Case "manageWorksheets"
                    Return Resources2.ImageResource53
                Case "manageCurrentUserSelectFiles"
                    Return Resources2.ImageResource49
                Case "manageElevatedCurrentUser"
                    Return Resources2.ImageResource57
                Case "manageOpenFiles"
                    Return Resources2.ImageResource58
                Case "managePublicFolderFromLocal"
                    Return Resources2.ImageResource43
                Case "managePublicFolderFromSharepoint"
                    Return Resources2.ImageResource38
                Case "storeFromSharepoint"
                    Return Resources2.ImageResource44
                Case "saveToLocalValidVersion"
                    Return Resources2.ImageResource42
                Case "manageSelectedSheet"
                    Return Resources2.ImageResource41
                Case "controlsOptions"
                    Return Resources2.ImageResource55
                Case "importRibbon"
                    Return Resources2.ImageResource48
                Case "helpContact"
                    Return Resources2.ImageResource45
                Case "exportRibbon"
                    Return Resources2.ImageResource39
                Case "diagnoseLog"
                    Return Resources2.ImageResource51
                Case "helpAbout"
                    Return Resources2.ImageResource59
                Case "helpSaf"
                    Return Resources2.ImageResource54
                Case "helpUsers"
                    Return Resources2.ImageResource50
                Case "helpVideos"
                    Return Resources2.ImageResource23
                Case "backup"
                    Return Resources2.ImageResource63
            End Select
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Starts from False, so ids not listed here, and every id before RibbonUi and ReportConfigs
    ''' exist, show as disabled.
    ''' </summary>
    Public Function IsControlEnabled(control As IRibbonControl) As Boolean
        If AppModule.RibbonUi Is Nothing Then
            Return False
        End If
        If ExcelExportHelper.ReportConfigs Is Nothing Then
            Return False
        End If

        Dim enabled As Boolean = False
        Try
            Select Case control.Id
                ' The case value is read from AppModule.RemoteAddress at call time, not fixed at
                ' compile time.
                Case AppModule.RemoteAddress
                    ' Enabled only when ReleaseWorkbook returns True, the active workbook is
                    ' registered, and the RemoteEnabled setting converts to True.
                    If ExcelExportHelper.ReleaseWorkbook() Then
                        Dim fileName As String = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveWorkbook)
                        If ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) Then
                            enabled = CBool(AppModule.ActiveConfig(AppConstants.SettingKey.RemoteEnabled))
                        End If
                    End If
                Case "manageWorksheets"
                    Try
                        ' Using ActiveSheet.Parent throws when no sheet is active. The inner Catch
                        ' turns that into a disabled control, without reporting it.
                        Dim fileName As String = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveSheet.Parent)
                        If ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) Then
                            enabled = ExcelExportHelper.ReportConfigs(fileName).GetSlot(8).ResolvedSheet IsNot Nothing
                        End If
                    Catch ex As Exception
                        enabled = False
                    End Try
                Case "manageSelectedSheet"
                    Try
                        Dim fileName As String = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveSheet.Parent)
                        If ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) Then
                            enabled = ExcelExportHelper.ReportConfigs(fileName).GetSlot(AppConstants.ExportKind.Invoice).ResolvedSheet IsNot Nothing
                        End If
                    Catch ex As Exception
                        enabled = False
                    End Try
                Case "backup"
                    Try
                        ' The threshold counts as met when equal, so TimeoutSeconds equal to
                        ' Timeouts.Backup enables the button.
                        enabled = AppModule.TimeoutSeconds >= AppConstants.Timeouts.Backup
                    Catch ex As Exception
                        enabled = False
                    End Try
            End Select
        Catch ex As Exception
            ' Only the RemoteAddress branch has no inner Try, so its failures are reported here
            ' and the control stays disabled.
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
        Return enabled
    End Function

    ''' <summary>
    ''' TryCast gives Nothing when the active sheet's parent is not a Workbook, which skips every
    ''' case. Ids not matched and caught errors both fall through to False.
    ''' </summary>
    Public Function IsToggleActive(control As IRibbonControl) As Boolean
        Dim controlId As String = control.Id
        Dim currentWorkbook As Workbook
        If AppModule.RibbonUi Is Nothing Then
            Return False
        End If
        Try
            If ExcelExportHelper.ExcelApplication.Workbooks.Count <> 0 Then
                currentWorkbook = TryCast(ExcelExportHelper.ExcelApplication.ActiveSheet.Parent, Workbook)
                If currentWorkbook IsNot Nothing AndAlso ExcelExportHelper.ReportConfigs.ContainsWorkbook(WorkbookPathHelper.GetWorkbookFileName(currentWorkbook)) Then
                    Select Case controlId
                        Case AppModule.RemoteAddress
                            Return ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(currentWorkbook)).ActivePaneVisible
                        Case "manageSelectedSheet"
                            ' Reads the same Boolean indexer entry, keyed by False, that
                            ' SetToggleState writes for "manageSelectedSheet".
                            Return ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(currentWorkbook))(False)
                        Case "manageWorksheets"
                            Return ExcelExportHelper.ReportConfigs(WorkbookPathHelper.GetWorkbookFileName(currentWorkbook)).GetSlot(0).IsVisible
                    End Select
                End If
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The default is inverted: the result is True when the active sheet has no Workbook parent,
    ''' the workbook is unregistered, or the id is not a column header. Only a registered workbook
    ''' with a matching header returns the negation of the config's indexer keyed by True. It
    ''' returns False when no workbooks are open or an error occurs.
    ''' </summary>
    Public Function IsCheckedFor(control As IRibbonControl) As Boolean
        Dim isChecked As Boolean = False
        Dim currentWorkbook As Workbook
        Dim fileName As String
        Dim controlId As String = control.Id.ToLower()

        If AppModule.RibbonUi Is Nothing Then
            Return False
        End If
        Try
            If ExcelExportHelper.ExcelApplication.Workbooks.Count <> 0 Then
                currentWorkbook = TryCast(ExcelExportHelper.ExcelApplication.ActiveSheet.Parent, Workbook)
                If currentWorkbook Is Nothing Then
                    isChecked = True
                Else
                    fileName = WorkbookPathHelper.GetWorkbookFileName(currentWorkbook)
                    If Not ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) OrElse
                        Array.FindIndex(ExcelExportHelper.ColumnHeaders, Function(header) header.ToLower() = controlId) = -1 Then
                        isChecked = True
                    Else
                        isChecked = Not ExcelExportHelper.ReportConfigs(fileName)(True)
                    End If
                End If
            Else
                isChecked = False
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
            isChecked = False
        End Try
        Return isChecked
    End Function

    ''' <summary>
    ''' Each guard returns silently, so a click made with no ribbon, no workbook or an unregistered
    ''' workbook changes nothing and shows no message.
    ''' </summary>
    Public Sub SetToggleState(control As IRibbonControl, pressed As Boolean)
        Dim controlId As String = control.Id
        Dim currentWorkbook As Workbook
        Dim fileName As String
        Try
            If AppModule.RibbonUi Is Nothing Then
                Return
            End If
            If ExcelExportHelper.ExcelApplication.Workbooks.Count = 0 Then
                Return
            End If

            currentWorkbook = TryCast(ExcelExportHelper.ExcelApplication.ActiveSheet.Parent, Workbook)
            If currentWorkbook Is Nothing Then
                Return
            End If

            fileName = WorkbookPathHelper.GetWorkbookFileName(currentWorkbook)
            If Not ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) Then
                Return
            End If

            Select Case controlId
                Case AppModule.RemoteAddress
                    ' This writes the pane state that IsToggleActive reports for the same control.
                    ExcelExportHelper.ReportConfigs(fileName).ActivePaneVisible = pressed
                Case "manageWorksheets"
                    ' The pressed value is not used here. After the action runs, the toggle's
                    ' state is read back from GetSlot(0).IsVisible.
                    ExcelExportHelper.ReportConfigs(fileName).ExportSheet(controlId, 0, 0)
                Case "manageSelectedSheet"
                    ' The ribbon passes the new pressed state here, and it is stored in the
                    ' indexer entry that IsToggleActive reads back.
                    ExcelExportHelper.ReportConfigs(fileName)(False) = pressed
            End Select
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' pushed records whether PushState ran. The early Return when no workbooks are open still runs
    ''' the Finally, but pushed is False then, so nothing is popped that was never pushed.
    ''' </summary>
    Public Sub OnButtonClicked(control As IRibbonControl)
        Dim controlId As String = control.Id
        Dim fileName As String
        Dim pushed As Boolean = False
        If AppModule.RibbonUi Is Nothing Then
            Return
        End If
        Try
            If ExcelExportHelper.ExcelApplication.Workbooks.Count = 0 Then
                Return
            End If

            ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False)
            })
            pushed = True
            ' This file name is used both for the registration check on "manage" buttons and for
            ' the forms opened below.
            fileName = WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.OpenActiveWorkbook())
            ' Option Compare Text makes this prefix test case-insensitive. Every id starting with
            ' "manage" goes to ExportSheet with the id itself, so those buttons need no case of
            ' their own below.
            If Left(controlId, 6) = "manage" Then
                If ExcelExportHelper.ReportConfigs.ContainsWorkbook(fileName) Then
                    ExcelExportHelper.ReportConfigs(fileName).ExportSheet(controlId, 0, 0)
                Else
                    AppModule.ShowMessage("The active workbook is not registered.", MsgBoxStyle.Information, AppModule.DefaultCaption)
                End If
            Else
                Select Case controlId
                    Case "diagnoseLog"
                        Try
                            ' Process.Start can return Nothing when no new process is started for
                            ' the file, and the null-conditional call skips Dispose in that case.
                            Process.Start(AppModule.LogFileName)?.Dispose()
                        Catch ex As Exception
                            AppModule.ShowMessage("The File was not possible to open. Error: " & ex.Message, MsgBoxStyle.Information, AppModule.DefaultCaption)
                        End Try
                    Case "helpContact"
                        Try
                            ' The PortText value is passed to Process.Start as is. Any failure is
                            ' shown with the exception's message instead of reaching the outer
                            ' Catch.
                            Process.Start(AppModule.PortText)
                        Catch ex As Exception
                            AppModule.ShowMessage("The Contact types of support website was not possible to open. Error: " & ex.Message, MsgBoxStyle.Information, AppModule.DefaultCaption)
                        End Try
                    Case "helpAbout"
                        ' Both settings values are converted with CStr before being passed to the
                        ' form, which is shown modally while events stay off.
                        Dim aboutForm As LicenseForm = New LicenseForm(AppModule.DefaultCaption, AppModule.BuildVersionString(), CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Legacy)), CStr(AppModule.ActiveConfig(AppConstants.SettingKey.Full)), False, True)
                        aboutForm.ShowDialog()
                    Case "controlsOptions"
                        ' Call lets the new form be shown modally without holding it in a
                        ' variable.
                        Call New OptionsForm(0, fileName).ShowDialog()
                    Case "helpUsers"
                        Dim usersForm As DocumentNumbersForm = New DocumentNumbersForm(fileName)
                        usersForm.ShowDialog()
                End Select
            End If
        Catch ex As Exception
            ' Failures from opening the workbook or from the dialogs are reported here. The
            ' Finally then restores the events option.
            AppModule.FormatErrorMessage(0, ex, "", False)
        Finally
            If pushed Then
                ExcelExportHelper.ApplicationStates.PopState()
            End If
        End Try
    End Sub

End Class
