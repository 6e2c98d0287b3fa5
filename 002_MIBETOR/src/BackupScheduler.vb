Option Compare Text

''' <summary>
''' Keeps the weekly backup job in the task scheduler matched to the saved options. The fields
''' mirror the job last read or registered.
''' </summary>
Friend Class BackupScheduler

  Private m_sTaskNameN As String = "MIBETOR-WEEKLY BACKUP"
  ''' <summary>
  ''' The first name is searched first and this one second. A job found under either name is
  ''' replaced by one registered under the first name.
  ''' </summary>
  Private m_sTaskNameO As String = "Weekly FE Backup"
  Private m_sEnabled As String = ""
  Private m_sDays As String = ""
  Private m_sFiles As String = ""
  Private m_sDestinationFolder As String = ""
  Private m_sLogFile As String = ""
  Private m_sConfigPath As String

  Friend ReadOnly Property ConfigPath() As String
    Get
      Return m_sConfigPath
    End Get
  End Property

  ''' <summary>
  ''' An empty value counts as enabled. Otherwise only "True", in any case, is enabled.
  ''' </summary>
  Friend ReadOnly Property IsEnabled() As Boolean
    Get
      If String.Compare(m_sEnabled, "", True) <> 0 Then
        Return String.Compare(m_sEnabled, "True", True) = 0
      Else
        Return True
      End If
    End Get
  End Property

  Friend ReadOnly Property FilesToBackup() As String
    Get
      Return m_sFiles
    End Get
  End Property

  Friend ReadOnly Property DaysOfWeek() As String
    Get
      Return m_sDays
    End Get
  End Property

  Friend ReadOnly Property DestinationFolder() As String
    Get
      Return m_sDestinationFolder
    End Get
  End Property

  Friend ReadOnly Property LogFile() As String
    Get
      Return m_sLogFile
    End Get
  End Property

  Public Sub New()
    ' If FetchTask fails, any values it already wrote are overwritten here. Days "1" is the Sunday
    ' flag of DaysOfTheWeek.
    If Not FetchTask(m_sEnabled, m_sDays, m_sFiles, m_sDestinationFolder, m_sLogFile) Then
      m_sEnabled = "True"
      m_sDays = "1"
      m_sFiles = ""
      m_sDestinationFolder = "C:\Backup"
      m_sLogFile = "C:\Backup\Backup.log"
    End If
  End Sub

  ''' <summary>
  ''' Expects the first trigger to be weekly and the first action to be a program run. Any other
  ''' shape fails the cast and returns False.
  ''' </summary>
  Private Function FetchTask(
      ByRef sEnabled As String, ByRef sDays As String, ByRef sFiles As String, ByRef sDestinationFolder As String, ByRef sLogFile As String) As Boolean
    Dim bReturn As Boolean
    Dim asArgs() As String
    Dim sPrefix As String
    Dim lPrefixLen As Integer
    Dim lEndArg As Integer
    Dim lArg As Integer

    Using sch As New Microsoft.Win32.TaskScheduler.TaskService

      Dim tsk As Microsoft.Win32.TaskScheduler.Task = Nothing
      Try
        ' A lookup error is treated the same as no job found.
        tsk = sch.FindTask(m_sTaskNameN, True)
      Catch ex As Exception
        'leave tsk set to null
      End Try

      If tsk Is Nothing Then
        Try
          tsk = sch.FindTask(m_sTaskNameO, True)
        Catch ex As Exception
          'leave tsk set to null
        End Try
      End If

      If tsk Is Nothing Then
        Return False
      End If

      Try
        With DirectCast(tsk.Definition.Triggers(0), Microsoft.Win32.TaskScheduler.WeeklyTrigger)
          sEnabled = CStr(IIf(.Enabled, "True", "False"))
          ' Days are kept as the flag sum, e.g. Monday (2) plus Friday (32) gives "34".
          sDays = CInt(.DaysOfWeek).ToString
        End With

        'get backed up files
        asArgs = System.Text.RegularExpressions.Regex.Split(DirectCast(tsk.Definition.Actions(0), Microsoft.Win32.TaskScheduler.ExecAction).Arguments, " (?=(?:[^""]*""[^""]*"")*[^""]*$)")
        ' Tokens are split on the spaces outside quotes, and a value's quotes are dropped, so a
        ' quoted path keeps its spaces. A repeated prefix keeps the last value. A missing prefix
        ' leaves that value unchanged.
        lEndArg = asArgs.Length - 1
        For lArg = 0 To lEndArg
          sPrefix = "/files:"
          lPrefixLen = Len(sPrefix)
          ' Left returns the whole token when it is shorter than the prefix, so short tokens just
          ' fail to match.
          If StrComp(Left(asArgs(lArg), lPrefixLen), sPrefix, CompareMethod.Text) = 0 Then
            sFiles = Mid(asArgs(lArg), lPrefixLen + 1).Trim.Trim(""""c)
          Else
            sPrefix = "/dest:"
            lPrefixLen = Len(sPrefix)
            If StrComp(Left(asArgs(lArg), lPrefixLen), sPrefix, CompareMethod.Text) = 0 Then
              sDestinationFolder = Mid(asArgs(lArg), lPrefixLen + 1).Trim.Trim(""""c)
            Else
              sPrefix = "/log:"
              lPrefixLen = Len(sPrefix)
              If StrComp(Left(asArgs(lArg), lPrefixLen), sPrefix, CompareMethod.Text) = 0 Then
                sLogFile = Mid(asArgs(lArg), lPrefixLen + 1).Trim.Trim(""""c)
              End If
            End If
          End If
        Next

        bReturn = True

      Catch ex As Exception
        bReturn = False
      End Try
    End Using

    Return bReturn
  End Function

  Friend Sub RegisterSchedule(
      ByVal sEnabled As String,
      ByVal sDays As String,
      ByVal sFiles As String,
      ByVal sDestinationFolder As String,
      ByVal sLogFile As String)

    Dim sTaskDefArguments As String
    Dim sTaskDefTask As String

    'Get a refernce to Windows Scheduler (task scheduler service)
    Using sch As New Microsoft.Win32.TaskScheduler.TaskService

      'attempt to delete a previous version of the task
      Dim tskOld As Microsoft.Win32.TaskScheduler.Task = Nothing
      Try
        tskOld = sch.FindTask(m_sTaskNameN, True)
      Catch ex As Exception
        'leave tskOld set to null
      End Try

      If tskOld Is Nothing Then
        Try
          tskOld = sch.FindTask(m_sTaskNameO, True)
        Catch ex As Exception
          'leave tskOld set to null
        End Try
      End If

      Dim trgStart As Microsoft.Win32.TaskScheduler.WeeklyTrigger = Nothing
      Try
        'Create a new task.
        Dim tsk As Microsoft.Win32.TaskScheduler.TaskDefinition = sch.NewTask

        'Ignore new instances while the task is running
        tsk.Settings.MultipleInstances = Microsoft.Win32.TaskScheduler.TaskInstancesPolicy.IgnoreNew
        'If task missed, run when available
        tsk.Settings.StartWhenAvailable = True
        'Add a description
        tsk.RegistrationInfo.Description = m_sTaskNameN
        'Don't stop task when going on battery
        tsk.Settings.StopIfGoingOnBatteries = False
        'Don't stop task when idle ends
        tsk.Settings.IdleSettings.StopOnIdleEnd = False
        'Don't restart on idle
        tsk.Settings.IdleSettings.RestartOnIdle = False
        'Don't wait for idle
        tsk.Settings.RunOnlyIfIdle = False

        'Set up a trigger
        trgStart = New Microsoft.Win32.TaskScheduler.WeeklyTrigger(Microsoft.Win32.TaskScheduler.DaysOfTheWeek.Sunday, CShort(1))
        trgStart.WeeksInterval = 1
        ' The job runs at the time of day of registration.
        trgStart.StartBoundary = Now
        ' Only "True" or "1" enables the job. An empty value gives a disabled job.
        trgStart.Enabled = StrComp(sEnabled, "True", CompareMethod.Text) = 0 OrElse StrComp(sEnabled, "1", CompareMethod.Text) = 0
        ' sDays must parse as an integer. It replaces the Sunday passed to the constructor above.
        trgStart.DaysOfWeek = CType(CInt(sDays), Microsoft.Win32.TaskScheduler.DaysOfTheWeek)

        'Add the trigger.
        tsk.Triggers.Add(trgStart)

        sTaskDefArguments = ""
        sTaskDefTask = GetSetting(AppModule.DefaultCaption, "MIBETOR", "Version", "")
        If sTaskDefTask <> "" Then
          ' The stored folder is joined to the program name as is, so it must end with "\", e.g.
          ' "C:\Tools\" gives "C:\Tools\MibetorBackup.exe".
          sTaskDefTask = sTaskDefTask.Trim & "MibetorBackup.exe"
        End If

        If sTaskDefTask = "" OrElse Not My.Computer.FileSystem.FileExists(sTaskDefTask) Then
          Throw New ApplicationException("The backup program was not found: " & sTaskDefTask)
        End If

        'Build the argument string
        If sTaskDefTask <> "" Then
          ' These prefixes must stay in step with the parsing in FetchTask.
          sTaskDefArguments = sTaskDefArguments & " /files:""" & sFiles & """"
          sTaskDefArguments = sTaskDefArguments & " /dest:""" & sDestinationFolder & """"
          sTaskDefArguments = sTaskDefArguments & " /log:""" & sLogFile & """"
        Else
          Throw New ApplicationException("The backup program location is not set.")
        End If

        'Create the action of running iMacros
        tsk.Actions.Add(New Microsoft.Win32.TaskScheduler.ExecAction(sTaskDefTask, sTaskDefArguments, Nothing))

        'Register the task in the root folder.
        sch.RootFolder.RegisterTaskDefinition(m_sTaskNameN, tsk)

        ' The fields change only after the job has been registered.
        m_sEnabled = sEnabled
        m_sDays = sDays
        m_sFiles = sFiles
        m_sDestinationFolder = sDestinationFolder
        m_sLogFile = sLogFile
      Catch ex As Exception
        Throw New ApplicationException("Failed to create the 'Weekly FE Backup' task.", ex)
      End Try

      ' The old job is deleted only after the new job is registered. A job under the first name is
      ' replaced by the registration itself.
      If tskOld IsNot Nothing AndAlso tskOld.Name <> m_sTaskNameN Then
        'Remove from disk
        Try
          sch.RootFolder.DeleteTask(tskOld.Name, True)
        Catch ex As Exception
          Throw New ApplicationException("Failed to delete old version of the 'Weekly FE Backup' task.(" & tskOld.Name, ex)
        End Try
      End If
    End Using

  End Sub

  Friend Sub ApplySchedule()
    If LoadBackupOptions() Then
      Try
        RegisterSchedule(m_sEnabled, m_sDays, m_sFiles, m_sDestinationFolder, m_sLogFile)
        ' The options file is deleted only after registration succeeds, so a failed run can retry
        ' it later.
        My.Computer.FileSystem.DeleteFile(m_sConfigPath)
      Catch ex As Exception
        'do not throw to client
      End Try
    End If
  End Sub

  Private Function LoadBackupOptions() As Boolean
    Dim bReturn As Boolean
    Dim oOptions As MIBETOR.cBackupOptionsData
    Dim oSerializer As System.Xml.Serialization.XmlSerializer
    Dim sPath As String = ""
    Dim oStream As System.IO.Stream = Nothing

    oSerializer = New System.Xml.Serialization.XmlSerializer(GetType(MIBETOR.cBackupOptionsData))
    bReturn = False

    sPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    ' Adds a trailing separator so the subfolder joins cleanly.
    If sPath.Substring(sPath.Length - 1, 1) <> "\" Then
      sPath = sPath & "\"
    End If
    sPath = sPath & "BackupSettings\"
    ' ConfigPath is set even when the file does not exist.
    m_sConfigPath = sPath & "BackupOptions.xml"

    ' A missing file returns False here.
    If Not System.IO.File.Exists(m_sConfigPath) Then
      Return bReturn
    End If

    Try
      ' The file is read fully into memory, so it is not held open while it is parsed.
      oStream = New System.IO.MemoryStream(System.IO.File.ReadAllBytes(m_sConfigPath), False)
      If oStream IsNot Nothing Then
        If oStream.CanRead Then
          oOptions = CType(oSerializer.Deserialize(oStream), MIBETOR.cBackupOptionsData)
          m_sEnabled = oOptions.Enabled.ToString
          m_sDays = oOptions.DaysOfWeek.ToString
          m_sFiles = oOptions.FilesToBackup
          m_sDestinationFolder = oOptions.DestinationFolder
          m_sLogFile = oOptions.LogFile
        Else
          bReturn = False
          Return bReturn
        End If
      Else
        bReturn = False
        Return bReturn
      End If
    Catch ex As Exception
      bReturn = False
      Return bReturn
    Finally
      If oStream IsNot Nothing Then
        oStream.Close()
      End If
    End Try

    bReturn = True
    Return bReturn
  End Function

End Class
