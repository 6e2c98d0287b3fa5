Imports System.IO
Imports System.Threading
Imports ExcelDna.Integration
Imports NetOffice.ExcelApi
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Does the host's part for the tests, as examples/ExcelHost does it: an in-memory Excel with one
''' registered workbook (it has the settings sheet), the add-in started through AutoOpen, all on
''' one UI thread that the test bodies run on. Message boxes are closed and their texts kept.
''' Before the start it lays down the weekly backup options and the backup program's folder.
''' </summary>
Public NotInheritable Class AddInHost

    Private Shared _instance As AddInHost
    Private Shared _uiForm As Form
    Private ReadOnly _ui As Form
    Private ReadOnly _messages As New List(Of String)

    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mibetor-tests-" & Process.GetCurrentProcess().Id)
    Public Shared ReadOnly BackupOptionsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BackupSettings", "BackupOptions.xml")
    Public Shared ReadOnly BackedUpFile As String = Path.Combine(Folder, "customers.xlsx")
    Public Shared ReadOnly BackupOptions As String = "<cBackupOptionsData><Enabled>true</Enabled><DaysOfWeek>34</DaysOfWeek>" &
        "<FilesToBackup>" & BackedUpFile & "</FilesToBackup><DestinationFolder>" & Path.Combine(Folder, "back up") &
        "</DestinationFolder><LogFile>" & Path.Combine(Folder, "backup log.txt") & "</LogFile></cBackupOptionsData>"

    Public Shared ReadOnly Property Instance As AddInHost
        Get
            If _instance Is Nothing Then _instance = New AddInHost()
            Return _instance
        End Get
    End Property

    Public ReadOnly Property Excel As NetOffice.ExcelApi.Application
    Public ReadOnly Property Book As Workbook

    Private Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("TASK_SCHEDULER_STORE", Path.Combine(Folder, "tasks"))
        ' The weekly backup options that the add-in registers at start, and where the backup
        ' program is installed.
        File.WriteAllText(BackedUpFile, "data")
        Directory.CreateDirectory(Path.GetDirectoryName(BackupOptionsFile))
        File.WriteAllText(BackupOptionsFile, BackupOptions)
        SaveSetting("MIBETOR", "MIBETOR", "Version", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\")

        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(Sub()
                                     Dim ui As New Form With {.ShowInTaskbar = False}
                                     Dim h = ui.Handle
                                     Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler closer.Tick, AddressOf CloseMessageBoxes
                                     closer.Start()
                                     _uiForm = ui
                                     ready.Set()
                                     System.Windows.Forms.Application.Run()
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ready.WaitOne()
        _ui = _uiForm
        Run(Sub()
                _Excel = New NetOffice.ExcelApi.Application()
                _Book = _Excel.Workbooks.Add()
                CType(_Book.Worksheets(1), Worksheet).Name = "Settings"
                ExcelDnaUtil.Application = _Excel
                ExcelDnaUtil.WindowHandle = _ui.Handle
                XlCall.SheetNameProvider = Function(id) "[" & _Book.Name & "]" & CType(_Book.Worksheets(id.ToInt32()), Worksheet).Name
                Call New MIBETOR.MibetorAddIn().AutoOpen()
            End Sub)
    End Sub

    ''' <summary>The message box texts shown since the last call, which clears them.</summary>
    Public Function TakeMessages() As List(Of String)
        SyncLock _messages
            Dim taken As New List(Of String)(_messages)
            _messages.Clear()
            Return taken
        End SyncLock
    End Function

    ''' <summary>Runs the body on the add-in's UI thread and hands back what it throws.</summary>
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        _ui.Invoke(New MethodInvoker(Sub()
                                         Try
                                             body()
                                         Catch ex As Exception
                                             failure = ex
                                         End Try
                                     End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Runs <paramref name="drive"/> on the first tick after <paramref name="show"/> opened its modal dialog.</summary>
    Public Shared Sub WithDialog(Of T As Form)(drive As Action(Of T), show As Action)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim open = System.Windows.Forms.Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If open Is Nothing OrElse Not open.Visible Then Return
                                   timer.Stop()
                                   drive(open)
                               End Sub
        timer.Start()
        Try
            show()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ' A message box is a form of its own under Mono: its text is kept and it is answered.
    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each open As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToArray()
            If open.GetType().Name = "MessageBoxForm" Then
                Dim text = open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                SyncLock _messages
                    _messages.Add(If(text Is Nothing, open.Text, CStr(text.GetValue(open))))
                End SyncLock
                open.Close()
            End If
        Next
    End Sub
End Class

''' <summary>A ribbon control as the host hands it to a callback.</summary>
Public Class FakeRibbonControl
    Implements ExcelDna.Integration.CustomUI.IRibbonControl
    Public Sub New(id As String)
        Me.Id = id
    End Sub
    Public ReadOnly Property Id As String Implements ExcelDna.Integration.CustomUI.IRibbonControl.Id
    Public ReadOnly Property Tag As String Implements ExcelDna.Integration.CustomUI.IRibbonControl.Tag
End Class

''' <summary>The host's ribbon as the onLoad callback gets it.</summary>
Public Class FakeRibbonUi
    Implements ExcelDna.Integration.CustomUI.IRibbonUI
    Public Sub Invalidate() Implements ExcelDna.Integration.CustomUI.IRibbonUI.Invalidate
    End Sub
    Public Sub InvalidateControl(ControlID As String) Implements ExcelDna.Integration.CustomUI.IRibbonUI.InvalidateControl
    End Sub
End Class
