Imports System.IO
Imports ExcelDna.Integration
Imports ExcelDna.Integration.CustomUI
Imports Microsoft.Win32.TaskScheduler
Imports MIBETOR
Imports Xunit

''' <summary>The start, the weekly backup registration, the ribbon, DisplayImage.</summary>
Public Class StartTests
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    <Fact>
    Public Sub StartLoadsTheSettingsAndRegistersTheWorkbook()
        Host.Run(Sub()
                     ' By the time Run executes its body, the add-in start has already run, so
                     ' these are the state that the start left behind.
                     Assert.True(ExcelExportHelper.IsInitialized)
                     Assert.NotNull(AppModule.ActiveConfig)
                     ' The start leaves the timeout at 16 seconds.
                     Assert.Equal(16, AppModule.TimeoutSeconds)
                     Assert.True(ExcelExportHelper.ReportConfigs.ContainsWorkbook(WorkbookPathHelper.GetWorkbookFileName(Host.Book)))
                     ' The splash that the start shows is not scaled below its logo's 147 x 147.
                     Using splash As New SplashForm()
                         Assert.True(splash.LogoBox.Width >= 147 AndAlso splash.LogoBox.Height >= 147)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartRegistersTheWeeklyBackupThatTheBackupProgramRuns()
        Host.Run(Sub() Assert.True(CBool(AppModule.ActiveConfig(AppConstants.SettingKey.BackupScheduled))))
        ' The start registered the schedule successfully, and that consumes the options file. The
        ' later test shows the file is kept when registration fails.
        Assert.False(File.Exists(AddInHost.BackupOptionsFile))
        Using ts As New TaskService()
            ' The task name is the same one that BackupTests registers, and its first action must
            ' launch the backup program.
            Dim action = CType(ts.FindTask("MIBETOR-WEEKLY BACKUP").Definition.Actions(0), ExecAction)
            Assert.EndsWith("MibetorBackup.exe", action.Path)
        End Using
        ' Paths with spaces are read back whole.
        Assert.Equal(Path.Combine(AddInHost.Folder, "back up"), New BackupScheduler().DestinationFolder)

        ' ExecuteBackup reads its files, destination and log from the registered task's arguments,
        ' so it writes into the "back up" folder checked next.
        MibetorBackup.mBackupProc.ExecuteBackup()

        ' Exactly one zip is expected, so the run made a single archive in the folder whose name
        ' holds a space.
        Assert.Single(Directory.GetFiles(Path.Combine(AddInHost.Folder, "back up"), "Mibetor-BackupFile-*.zip"))
        Assert.Contains("Backup finished successfully.", File.ReadAllText(Path.Combine(AddInHost.Folder, "backup log.txt")))
    End Sub

    <Fact>
    Public Sub BackupOptionsStayForALaterStartWhenTheBackupProgramIsMissing()
        ' The registry "Version" value is the folder the backup program is looked up in. It is
        ' saved so the Finally block can put it back.
        Dim programFolder = GetSetting("MIBETOR", "MIBETOR", "Version", "")
        File.WriteAllText(AddInHost.BackupOptionsFile, AddInHost.BackupOptions)
        Try
            ' Pointing the value at a folder that does not exist makes the backup program missing
            ' for the ApplySchedule call that follows.
            SaveSetting("MIBETOR", "MIBETOR", "Version", Path.Combine(AddInHost.Folder, "nowhere") & "\")
            Call New BackupScheduler().ApplySchedule()
            Assert.True(File.Exists(AddInHost.BackupOptionsFile))
            ' The weekly task that the start registered is kept when the new one cannot be made.
            Using ts As New TaskService()
                Assert.NotNull(ts.FindTask("MIBETOR-WEEKLY BACKUP"))
            End Using
        Finally
            SaveSetting("MIBETOR", "MIBETOR", "Version", programFolder)
        End Try
        ' With the real folder restored, ApplySchedule succeeds and removes the options file it
        ' had kept.
        Call New BackupScheduler().ApplySchedule()
        Assert.False(File.Exists(AddInHost.BackupOptionsFile))
    End Sub

    <Fact>
    Public Sub ErrorsAreLoggedAndFormattedForTheCallerOrShown()
        Dim ex As New Exception("outer", New Exception("inner"))
        Host.Run(Sub()
                     ' Messages left over from earlier tests are drained first, so the later
                     ' asserts see only this test's messages.
                     Host.TakeMessages()
                     ' With True, the context, the outer message and the inner message are joined
                     ' by commas and returned, and nothing is shown.
                     Assert.Equal("saving,outer,inner", AppModule.FormatErrorMessage(0, ex, "saving", True))
                     Assert.Empty(Host.TakeMessages())
                     Assert.Equal("", AppModule.FormatErrorMessage(0, ex, "saving", False))
                     ' With False, one message is shown: the context on the first line, then the
                     ' joined errors after a CrLf. The call returns "".
                     Assert.Equal({"saving" & vbCrLf & "outer,inner"}, Host.TakeMessages())
                     ' Both are written to the log that the diagnoseLog button opens.
                     Assert.Contains("saving,outer,inner", File.ReadAllText(AppModule.LogFileName))
                     Assert.Contains("DELETED saving,outer,inner", File.ReadAllLines(AppModule.LogFileName))
                     Assert.Contains("saving" & vbCrLf & "outer,inner", File.ReadAllText(AppModule.LogFileName))
                 End Sub)
    End Sub

    <Fact>
    Public Sub RibbonAnswersAndTheTaskPaneToggleRoundTrips()
        Host.Run(Sub()
                     Dim ribbon As New MibetorRibbon()
                     ' The custom UI's control id equals RemoteAddress, which is the id the pane
                     ' toggle is sent with below.
                     Assert.Contains("id=""" & AppModule.RemoteAddress & """", ribbon.GetCustomUI("Microsoft.Excel.Workbook"))
                     ribbon.OnLoad(New FakeRibbonUi())
                     Assert.NotNull(ribbon.GetImage(New FakeRibbonControl("backup")))
                     Assert.True(ribbon.GetEnabled(New FakeRibbonControl("backup")))
                     Dim pane As New FakeRibbonControl(AppModule.RemoteAddress)
                     ribbon.OnToggle(pane, True)
                     Assert.True(ribbon.GetPressed(pane))
                     ribbon.OnToggle(pane, False)
                     Assert.False(ribbon.GetPressed(pane))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DisplayImagePutsThePictureOverTheCellAndReplacesIt()
        Dim picture = Path.Combine(AddInHost.Folder, "logo.png")
        ' An 8 x 8 PNG is written to disk so DisplayImage has a real picture file to load.
        Using image As New System.Drawing.Bitmap(8, 8)
            image.Save(picture, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Host.Run(Sub()
                     ' ExcelReference indices are zero-based: row 1 and column 1 are the second
                     ' row and second column, which is cell $B$2.
                     Dim target As New ExcelReference(1, 1, 1, 1, New IntPtr(1))
                     Dim shapes = CType(Host.Book.Worksheets(1), NetOffice.ExcelApi.Worksheet).Shapes
                     Assert.Equal("", Functions.DisplayImage(picture, target))
                     ' Placing a picture on the same cell a second time replaces the first, so the
                     ' shape count stays at 1.
                     Assert.Equal("", Functions.DisplayImage(picture, target))
                     Assert.Equal(1, shapes.Count)
                     Assert.Equal("$B$2", shapes(1).TopLeftCell.Address)
                     ' A missing file returns error text instead of "", and the earlier picture is
                     ' still removed, leaving no shapes.
                     Assert.NotEqual("", Functions.DisplayImage(Path.Combine(AddInHost.Folder, "missing.png"), target))
                     Assert.Equal(0, shapes.Count)
                 End Sub)
    End Sub
End Class
