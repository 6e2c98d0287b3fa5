Imports System.IO
Imports System.IO.Compression
Imports Microsoft.Win32.TaskScheduler
Imports Xunit

''' <summary>The backup run reads the weekly task that the add-in registers.</summary>
Public Class BackupTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own temp folder.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "mibetor-b1-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(work)
        ' The variable is set before any TaskService is created and cleared in Dispose, so it
        ' covers the whole test.
        Environment.SetEnvironmentVariable("TASK_SCHEDULER_STORE", Path.Combine(work, "tasks"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("TASK_SCHEDULER_STORE", Nothing)
        Directory.Delete(work, True)
    End Sub

    ' The task as the add-in's BackupScheduler.RegisterSchedule writes it.
    Private Sub RegisterTask(files As String, dest As String, log As String)
        Using ts As New TaskService()
            Dim def = ts.NewTask()
            ' The trigger fires on Monday and Friday, every week.
            def.Triggers.Add(New WeeklyTrigger(DaysOfTheWeek.Monday Or DaysOfTheWeek.Friday, 1))
            ' Each argument value is quoted so paths with spaces, such as "back up", survive. The
            ' files argument is a list separated by semicolons.
            def.Actions.Add(New ExecAction("MibetorBackup.exe", " /files:""" & files & """ /dest:""" & dest & """ /log:""" & log & """", Nothing))
            ts.RootFolder.RegisterTaskDefinition("MIBETOR-WEEKLY BACKUP", def)
        End Using
    End Sub

    <Fact>
    Public Sub BackupZipsListedFilesAndLogsMissingOnes()
        Dim a = Path.Combine(work, "a.xlsx"), b = Path.Combine(work, "b.txt"), missing = Path.Combine(work, "gone.xlsx")
        File.WriteAllText(a, "first")
        File.WriteAllText(b, "second")
        ' Neither folder is created here; the assert that reads them relies on the backup run
        ' creating both.
        Dim dest = Path.Combine(work, "back up"), log = Path.Combine(work, "log", "backup.txt")
        RegisterTask(a & ";" & missing & ";" & b, dest, log)

        mBackupProc.ExecuteBackup()

        Dim zips = Directory.GetFiles(dest, "Mibetor-BackupFile-*.zip")
        Assert.Single(zips)
        Using zip = ZipFile.OpenRead(zips(0))
            ' Entry names are the full source paths with the colon removed, kept in the listed
            ' order, and the missing file is skipped. For example, "C:\t\a.xlsx" becomes
            ' "C\t\a.xlsx".
            Assert.Equal({a.Replace(":", ""), b.Replace(":", "")}, zip.Entries.Select(Function(e) e.FullName).ToArray())
            Using r As New StreamReader(zip.GetEntry(a.Replace(":", "")).Open())
                Assert.Equal("first", r.ReadToEnd())
            End Using
        End Using
        Dim text = File.ReadAllText(log)
        Assert.Contains("File does not exist: " & missing, text)
        Assert.Contains("Backup finished successfully.", text)
    End Sub

    <Fact>
    Public Sub WithoutTaskTheDefaultsApply()
        ' No task is registered in this test's store, so every setting comes from its default.
        Dim settings As New cBackupSettings()
        Assert.True(settings.BackupEnabled)
        Assert.Equal("18", settings.DaysOfWeek)
        Assert.Equal("", settings.BackupFilesToBackup)
        Assert.EndsWith("backup-log.txt", settings.BackupLogFile)
    End Sub
End Class
