' Stand-in for the Windows Task Scheduler service and its managed wrapper (assembly
' Microsoft.Win32.TaskScheduler), which cannot run on this machine. Registered task definitions
' are kept as XML files in one folder: the environment variable TASK_SCHEDULER_STORE names it,
' else <local application data>/TaskScheduler. Only the members that the backup program's
' cBackupSettings and the add-in's BackupScheduler call are here.
Imports System.IO
Imports System.Xml.Linq

Namespace Microsoft.Win32.TaskScheduler

    <Flags>
    Public Enum DaysOfTheWeek As Short
        Sunday = 1
        Monday = 2
        Tuesday = 4
        Wednesday = 8
        Thursday = 16
        Friday = 32
        Saturday = 64
        AllDays = 127
    End Enum

    Public Enum TaskInstancesPolicy
        Parallel
        Queue
        IgnoreNew
        StopExisting
    End Enum

    Public Class TaskService
        Implements IDisposable

        Friend Shared ReadOnly Property StoreFolder As String
            Get
                Dim folder = Environment.GetEnvironmentVariable("TASK_SCHEDULER_STORE")
                If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TaskScheduler")
                Return folder
            End Get
        End Property

        Public ReadOnly Property RootFolder As New TaskFolder()

        Public Function NewTask() As TaskDefinition
            Return New TaskDefinition()
        End Function

        ''' <summary>The registered task of that name (any case), or Nothing.</summary>
        Public Function FindTask(name As String, Optional searchAllFolders As Boolean = True) As Task
            ' searchAllFolders is ignored here: the name is looked up only as one flat file in the
            ' store folder, and the name is upper-cased first so any letter case finds the same
            ' task.
            Dim file = TaskFolder.FileOf(name)
            If Not IO.File.Exists(file) Then Return Nothing
            Return New Task(XElement.Load(file).Attribute("Name").Value, TaskDefinition.FromXml(XElement.Load(file)))
        End Function

        ''' <summary>
        ''' Dispose does nothing in this stub, while the real TaskService uses it to release its
        ''' connection to the Task Scheduler service.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class TaskFolder
        Friend Shared Function FileOf(name As String) As String
            Return Path.Combine(TaskService.StoreFolder, name.ToUpperInvariant() & ".xml")
        End Function

        ''' <summary>
        ''' Unlike the real method, which passes the definition to the Task Scheduler service, this
        ''' one writes it to an XML file, overwriting any task of the same name. Only weekly
        ''' triggers and exec actions are written, so other trigger or action types are lost when
        ''' the task is read back.
        ''' </summary>
        Public Function RegisterTaskDefinition(path As String, definition As TaskDefinition) As Task
            Directory.CreateDirectory(TaskService.StoreFolder)
            Dim xml = definition.ToXml()
            xml.SetAttributeValue("Name", path)
            xml.Save(FileOf(path))
            Return New Task(path, definition)
        End Function

        Public Sub DeleteTask(name As String, Optional exceptionOnNotExists As Boolean = True)
            If File.Exists(FileOf(name)) Then
                File.Delete(FileOf(name))
            ElseIf exceptionOnNotExists Then
                Throw New FileNotFoundException("The task does not exist.", name)
            End If
        End Sub
    End Class

    Public Class Task
        Public ReadOnly Property Name As String
        Public ReadOnly Property Definition As TaskDefinition

        Friend Sub New(name As String, definition As TaskDefinition)
            Me.Name = name
            Me.Definition = definition
        End Sub
    End Class

    Public Class TaskDefinition
        Public ReadOnly Property Triggers As New List(Of Trigger)
        Public ReadOnly Property Actions As New List(Of Action)
        Public ReadOnly Property Settings As New TaskSettings()
        Public ReadOnly Property RegistrationInfo As New TaskRegistrationInfo()

        Friend Function ToXml() As XElement
            Return New XElement("Task",
                New XElement("Description", RegistrationInfo.Description),
                New XElement("Settings",
                    New XAttribute("MultipleInstances", Settings.MultipleInstances),
                    New XAttribute("StartWhenAvailable", Settings.StartWhenAvailable),
                    New XAttribute("StopIfGoingOnBatteries", Settings.StopIfGoingOnBatteries),
                    New XAttribute("RunOnlyIfIdle", Settings.RunOnlyIfIdle),
                    New XAttribute("StopOnIdleEnd", Settings.IdleSettings.StopOnIdleEnd),
                    New XAttribute("RestartOnIdle", Settings.IdleSettings.RestartOnIdle)),
                Triggers.OfType(Of WeeklyTrigger)().Select(Function(t) New XElement("WeeklyTrigger",
                    New XAttribute("Enabled", t.Enabled), New XAttribute("DaysOfWeek", CShort(t.DaysOfWeek)),
                    New XAttribute("WeeksInterval", t.WeeksInterval), New XAttribute("StartBoundary", t.StartBoundary))),
                Actions.OfType(Of ExecAction)().Select(Function(a) New XElement("Exec",
                    New XAttribute("Path", If(a.Path, "")), New XAttribute("Arguments", If(a.Arguments, "")),
                    New XAttribute("WorkingDirectory", If(a.WorkingDirectory, "")))))
        End Function

        Friend Shared Function FromXml(xml As XElement) As TaskDefinition
            Dim def As New TaskDefinition()
            def.RegistrationInfo.Description = xml.Element("Description").Value
            Dim s = xml.Element("Settings")
            def.Settings.MultipleInstances = CType([Enum].Parse(GetType(TaskInstancesPolicy), s.Attribute("MultipleInstances").Value), TaskInstancesPolicy)
            def.Settings.StartWhenAvailable = CBool(s.Attribute("StartWhenAvailable"))
            def.Settings.StopIfGoingOnBatteries = CBool(s.Attribute("StopIfGoingOnBatteries"))
            def.Settings.RunOnlyIfIdle = CBool(s.Attribute("RunOnlyIfIdle"))
            def.Settings.IdleSettings.StopOnIdleEnd = CBool(s.Attribute("StopOnIdleEnd"))
            def.Settings.IdleSettings.RestartOnIdle = CBool(s.Attribute("RestartOnIdle"))
            For Each t In xml.Elements("WeeklyTrigger")
                def.Triggers.Add(New WeeklyTrigger(CType(CShort(t.Attribute("DaysOfWeek").Value), DaysOfTheWeek), CShort(t.Attribute("WeeksInterval").Value)) With {
                    .Enabled = CBool(t.Attribute("Enabled")), .StartBoundary = CDate(t.Attribute("StartBoundary"))})
            Next
            For Each a In xml.Elements("Exec")
                def.Actions.Add(New ExecAction(a.Attribute("Path").Value, a.Attribute("Arguments").Value, a.Attribute("WorkingDirectory").Value))
            Next
            Return def
        End Function
    End Class

    Public Class TaskSettings
        ''' <summary>
        ''' The stub's default is Parallel, the enum's zero value, whereas the real Task Scheduler
        ''' defaults a new task to IgnoreNew.
        ''' </summary>
        Public Property MultipleInstances As TaskInstancesPolicy
        Public Property StartWhenAvailable As Boolean
        Public Property StopIfGoingOnBatteries As Boolean = True
        Public Property RunOnlyIfIdle As Boolean
        Public ReadOnly Property IdleSettings As New IdleSettings()
    End Class

    Public Class IdleSettings
        Public Property StopOnIdleEnd As Boolean = True
        Public Property RestartOnIdle As Boolean
    End Class

    Public Class TaskRegistrationInfo
        Public Property Description As String = ""
    End Class

    Public MustInherit Class Trigger
        Public Property Enabled As Boolean = True
        Public Property StartBoundary As Date = Date.Now
    End Class

    Public Class WeeklyTrigger
        Inherits Trigger
        Public Property DaysOfWeek As DaysOfTheWeek
        Public Property WeeksInterval As Short

        Public Sub New(Optional daysOfWeek As DaysOfTheWeek = DaysOfTheWeek.Sunday, Optional weeksInterval As Short = 1)
            Me.DaysOfWeek = daysOfWeek
            Me.WeeksInterval = weeksInterval
        End Sub
    End Class

    Public MustInherit Class Action
    End Class

    Public Class ExecAction
        Inherits Action
        Public Property Path As String
        Public Property Arguments As String
        Public Property WorkingDirectory As String

        Public Sub New(path As String, Optional arguments As String = Nothing, Optional workingDirectory As String = Nothing)
            Me.Path = path
            Me.Arguments = arguments
            Me.WorkingDirectory = workingDirectory
        End Sub
    End Class

End Namespace
