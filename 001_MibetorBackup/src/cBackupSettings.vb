' Works out the backup settings once, when constructed. It finds a Windows scheduled task by its
' current name, then by an older one, and reads the enabled flag and day flags from its first
' trigger and the file list, destination and log path from its first action's arguments. If no
' task is found or reading fails, all five values fall back to built-in defaults. Values are held
' as strings and exposed read-only; a separate loader can fill them from an XML file instead, and
' the constructor does not call it.
Imports Microsoft.Win32.TaskScheduler
Imports System.IO
Imports System.Xml.Serialization
Friend Class cBackupSettings
    ''' <summary>
    ''' Tried first; msBackupTaskNameOld is searched only when this name yields no task.
    ''' </summary>
    Private msBackupTaskName As String = "MIBETOR-WEEKLY BACKUP"
    Private msBackupTaskNameOld As String = "Uniform Invoice Software Backup Task"
    ''' <summary>
    ''' Start empty, so a key absent from the task arguments leaves its value as an empty string.
    ''' </summary>
    Private msEnabled As String = ""
    Private msDaysOfWeek As String = ""
    Private msFiles As String = ""
    Private msDestinationFolder As String = ""
    Private msLogFile As String = ""
    Private msBackupSettingsFile As String
    ''' <summary>
    ''' Set only by LoadSettingsFromXmlFile, so it is Nothing until that method runs.
    ''' </summary>
    Friend ReadOnly Property BackupSettingsFile As String
        Get
            Return msBackupSettingsFile
        End Get
    End Property
    Friend ReadOnly Property BackupEnabled As Boolean
        Get
            ' Case-insensitive: "yes" and "TRUE" give True; anything else, including "" or "1",
            ' gives False.
            Return String.Compare(msEnabled, "True", True) = 0 OrElse String.Compare(msEnabled, "Yes", True) = 0
        End Get
    End Property
    Friend ReadOnly Property BackupFilesToBackup As String
        Get
            Return msFiles
        End Get
    End Property
    Friend ReadOnly Property DaysOfWeek As String
        Get
            Return msDaysOfWeek
        End Get
    End Property
    Friend ReadOnly Property BackupDestinationFolder As String
        Get
            Return msDestinationFolder
        End Get
    End Property
    Friend ReadOnly Property BackupLogFile As String
        Get
            Return msLogFile
        End Get
    End Property

    ''' <summary>
    ''' Writes straight into the caller's variables while parsing and returns True once trigger and
    ''' action are read, even if no known key was present; returns False when no task is found or a
    ''' cast or read fails, keeping whatever was already written.
    ''' </summary>
    Private Function LoadSettingsFromTaskDefinition(ByRef sEnabled As String, ByRef sDaysOfWeek As String, ByRef sFiles As String,
                                                    ByRef sDestinationFolder As String, ByRef sLogFile As String) As Boolean
        Using ts As New TaskService()
            Dim oTask As Task = Nothing
            Dim oTriggerWeekly As WeeklyTrigger
            Dim sArguments() As String
            Dim sFind As String
            Dim iFindLen As Integer

            Try
                ' True searches all task folders; lookup errors are swallowed so they count as not
                ' found.
                oTask = ts.FindTask(msBackupTaskName, True)
            Catch ex As Exception
            End Try

            If oTask Is Nothing Then
                Try
                    oTask = ts.FindTask(msBackupTaskNameOld, True)
                Catch ex As Exception
                End Try
            End If

            If oTask Is Nothing Then
                Return False
            End If


            Try
                ' The first trigger must be weekly and the first action an exec action; otherwise
                ' the cast throws and the method returns False.
                oTriggerWeekly = CType(oTask.Definition.Triggers(0), WeeklyTrigger)
                sEnabled = CStr(IIf(CType(oTriggerWeekly, Trigger).Enabled, "True", "False"))
                ' The day flags as their integer value, e.g. Monday (2) plus Wednesday (8) gives
                ' "10".
                sDaysOfWeek = CInt(CType(oTriggerWeekly, WeeklyTrigger).DaysOfWeek).ToString()

                ' Segments split on the spaces outside quotes as the add-in's BackupScheduler writes
                ' them, e.g. /files:"a.xlsx;b.xlsx" /log:"C:\x\log.txt". Keys match
                ' case-insensitively; unknown segments are ignored; a repeated key keeps its last value.
                sArguments = System.Text.RegularExpressions.Regex.Split(CType(oTask.Definition.Actions(0), ExecAction).Arguments, " (?=(?:[^""]*""[^""]*"")*[^""]*$)")
                For i As Integer = 0 To sArguments.Length - 1
                    sFind = "/files:"
                    iFindLen = Len(sFind)
                    If StrComp(Left(sArguments(i), iFindLen), sFind, CompareMethod.Text) = 0 Then
                        ' Mid is 1-based: for /files: (7 chars) the value starts at character 8.
                        sFiles = Mid(sArguments(i), iFindLen + 1).Trim().Trim(""""c)
                    Else
                        sFind = "/dest:"
                        iFindLen = Len(sFind)
                        If StrComp(Left(sArguments(i), iFindLen), sFind, CompareMethod.Text) = 0 Then
                            ' /dest: is 6 characters, so the value starts at character 7; e.g.
                            ' /dest:"C:\My Backup\" becomes C:\My Backup\ once the quotes are
                            ' trimmed.
                            sDestinationFolder = Mid(sArguments(i), iFindLen + 1).Trim().Trim(""""c)
                        Else
                            sFind = "/log:"
                            iFindLen = Len(sFind)
                            If StrComp(Left(sArguments(i), iFindLen), sFind, CompareMethod.Text) = 0 Then
                                sLogFile = Mid(sArguments(i), iFindLen + 1).Trim().Trim(""""c)
                            End If
                        End If
                    End If
                Next
                Return True
            Catch ex As Exception
            End Try
            Return False
        End Using
    End Function

    Public Sub New()
        ' The fields are passed ByRef, so a failed load may leave some of them set; the defaults
        ' below then replace all five together.
        If Not LoadSettingsFromTaskDefinition(msEnabled, msDaysOfWeek, msFiles, msDestinationFolder, msLogFile) Then
            msEnabled = "True"
            msDaysOfWeek = "18"
            msFiles = ""
            msDestinationFolder = "c:\Invoice Manager for Excel Backup\"
            msLogFile = "c:\Invoice Manager for Excel Backup\backup-log.txt"
        End If
    End Sub

    ''' <summary>
    ''' Builds the path under the common application data folder and stores it before the existence
    ''' check, so BackupSettingsFile reports it even when this returns False.
    ''' </summary>
    Private Function LoadSettingsFromXmlFile() As Boolean
        Dim sBaseDir As String = ""
        Dim oStreamRead As Stream = Nothing
        Dim oSerializer As XmlSerializer = New XmlSerializer(GetType(cBackupOptionsData))
        Dim oBackupOptionsData As cBackupOptionsData
        sBaseDir = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If sBaseDir.Substring(sBaseDir.Length - 1, 1) <> "\" Then
            sBaseDir += "\"
        End If
        sBaseDir += "SampleVendor.example\Invoice Manager for Excel\"
        msBackupSettingsFile = sBaseDir + "BackupSettings.xml"

        If System.IO.File.Exists(msBackupSettingsFile) = False Then Return False
        Try
            oStreamRead = New MemoryStream(System.IO.File.ReadAllBytes(msBackupSettingsFile), False)
            If oStreamRead Is Nothing Then Return False
            If oStreamRead.CanRead = False Then Return False
            oBackupOptionsData = CType(oSerializer.Deserialize(oStreamRead), cBackupOptionsData)
            ' Enabled.ToString gives "True" or "False", which BackupEnabled understands;
            ' DaysOfWeek becomes decimal text, the same form the task path produces.
            msEnabled = oBackupOptionsData.Enabled.ToString
            msDaysOfWeek = oBackupOptionsData.DaysOfWeek.ToString
            msFiles = oBackupOptionsData.FilesToBackup
            msDestinationFolder = oBackupOptionsData.DestinationFolder
            msLogFile = oBackupOptionsData.LogFile
        Catch e As Exception
            Return False
        Finally
            If oStreamRead IsNot Nothing Then oStreamRead.Close()
        End Try
        Return True
    End Function

End Class
