' Shared state for an Office add-in built on NetOffice and ExcelDna, plus helpers for user
' feedback: a small status window, error logging and message boxes. InvokeOnMainForm creates,
' updates or closes the status window on MainForm's thread and keeps it in the shared StatusWindow
' field. ShowMessage first closes that window, then shows a MsgBox. FormatErrorMessage joins
' exception messages, writes them to ErrorLog and either returns the text or hands it to
' ShowMessage. MainForm must be set before the status window can appear.
Option Compare Text

Imports Microsoft.Win32.TaskScheduler
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.CollectionsGeneric
Imports NetOffice
Imports Microsoft.VisualBasic.MsgBoxResult
Imports WFO = NetOffice.OfficeApi.Enums
Imports ExcelDna.Integration
Imports System.Web.UI.WebControls
Imports NetOffice.OfficeApi
Imports System.Drawing
Imports System.Web

Module AppModule
    Public InitialToken, HostName, PortText, LogFileName, CacheFolder, TempFolder, BasePath, LogPath, DataPath, BinPath, ConfigPath, PluginPath, DefaultCaption, RetryLabel, SessionKey As String
    Public ActiveConfig As SettingsStore
    Public RetryCount As Integer
    Public MaxRetries As Integer
    Public TimeoutSeconds As Integer
    Public RibbonUi As NetOffice.OfficeApi.Native.IRibbonUI
    Friend MainForm As System.Windows.Forms.Form
    Friend StatusWindow As DesignerLabelForm
    ' The log that FormatErrorMessage writes to; the diagnoseLog button opens its file (LogFileName).
    Friend ErrorLog As LogWriter
    Public BatchSize As Integer = 7

    Public Const ImeCommandName = "ExecImeCommand"

    Public CommandPrefix As String
    Public CommandSuffix As String
    Public ClientName As String
    Public ServerName As String

    Public InitialState As Integer = 1
    Public PollInterval As Integer
    Public MaxAttempts As Integer = 1
    Public WindowMargin As Integer
    Public ImeMode As Integer = 2
    Public ErrorCode As Integer = 0
    Public RefreshRate As Integer

    Public Const DesktopConnectId As String = "MIBETOR.DesktopConnect"
    Public UserName, DomainName, ProductName As String
    Public PayloadObject As Object
    Public RemoteAddress, LocalAddress, VersionLabel As String

    Public ScaleFactor, OpacityRatio As Decimal

    ''' <summary>
    ''' The block that InvokeOnMainForm runs on the main form's thread.
    ''' </summary>
    Friend Delegate Sub ErrorSink()

    Friend Class RangeRecord
        Friend Label As String
        Friend Index As Integer
        Friend Caption As String
        Friend Range As NetOffice.ExcelApi.Range
        Friend IsEnabled As Boolean
        Friend IsLocked As Boolean
        Friend Priority As Integer
    End Class

    Public Function BuildVersionString() As String
        Return My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
    End Function

    ''' <summary>
    ''' Does nothing while MainForm is Nothing. Invoke runs the block on the form's thread and waits
    ''' for it to finish. Empty text closes and disposes the window; any other text shows it or
    ''' updates it.
    ''' </summary>
    Public Sub InvokeOnMainForm(ByVal StatusText As String)
        If MainForm IsNot Nothing Then
            MainForm.Invoke(New ErrorSink(Sub()
                                              Dim x As Integer
                                              Dim y As Integer
                                              Dim rect As System.Drawing.Rectangle
                                              ' Empty text with no open window has no effect.
                                              If StatusText = "" Then
                                                  If StatusWindow IsNot Nothing Then
                                                      StatusWindow.Close()
                                                      StatusWindow.Dispose()
                                                      StatusWindow = Nothing
                                                      Return
                                                  End If
                                              Else
                                                  ' A window that was disposed elsewhere is replaced
                                                  ' rather than reused.
                                                  If StatusWindow Is Nothing OrElse StatusWindow.IsDisposed Then
                                                      StatusWindow = New DesignerLabelForm()
                                                      ' The extended window style is applied to the handle
                                                      ' before the window is first shown.
                                                      WindowNative.SetWindowLong(StatusWindow.Handle, -20, &H8000000)
                                                      rect = My.Computer.Screen.WorkingArea
                                                      ' Centers the window horizontally and places it 100
                                                      ' pixels below the vertical center, clamped to 100
                                                      ' pixels above the bottom. Example: a 1920x1040
                                                      ' working area and a 400x100 window give x = 760 and
                                                      ' y = 470 + 100 = 570; the clamp applies only when y
                                                      ' is over 940.
                                                      x = CInt((rect.Width - StatusWindow.Width) / 2)
                                                      rect = My.Computer.Screen.WorkingArea
                                                      y = CInt((rect.Height - StatusWindow.Height) / 2 + 100)
                                                      rect = My.Computer.Screen.WorkingArea
                                                      If y > rect.Height - 100 Then
                                                          rect = My.Computer.Screen.WorkingArea
                                                          y = rect.Height - 100
                                                      End If
                                                      StatusWindow.Location = New System.Drawing.Point(x, y)
                                                  End If
                                                  StatusWindow.Label1.Text = StatusText
                                                  If Not StatusWindow.Visible Then
                                                      ' SW_SHOWNA shows the window without activating it,
                                                      ' so focus stays where it was.
                                                      WindowNative.ShowWindow(StatusWindow.Handle, WindowNative.SW_SHOWNA)
                                                  End If
                                                  ' Repaints at once so the new label text appears
                                                  ' even when the window was already visible.
                                                  StatusWindow.Refresh()
                                              End If
                                          End Sub))
        End If
    End Sub

    ' * ログ
    ' * logNo　Integer　ログ末尾4桁採番（9999上限）
    ' * ex　Exception
    ' * message ログメッセージ
    ' * noDisplay ErrorCheck時にメッセージ表示しない場合（処理内呼出）=True
    '
    Friend Function FormatErrorMessage(ByVal logNo As Integer, ex As Exception, message As String, noDisplay As Boolean) As String
        ' Inner exceptions are followed to the end of the chain, with messages joined by commas.
        ' An exception "A" wrapping "B" gives "A,B".
        Dim inner As Exception
        Dim text As String = ""
        If ex IsNot Nothing Then
            text = ex.Message
            inner = ex.InnerException
            While inner IsNot Nothing
                text = text & "," & inner.Message
                inner = inner.InnerException
            End While
        End If
        ' The caller's message comes first, followed by a comma when noDisplay is set and a line
        ' break otherwise. Example: "Save failed" with "A,B" gives "Save failed,A,B". CStr is
        ' needed because IIf returns Object.
        If message <> "" Then
            text = CStr(message & IIf(noDisplay, ",", vbCrLf) & text)
        End If

        ' The text is logged whether or not it is displayed; logging is skipped while ErrorLog is
        ' unset.
        If ErrorLog IsNot Nothing Then ErrorLog.LogMessage(text)

        ' The text is returned only when it is not shown. Otherwise a critical box is shown and an
        ' empty string is returned.
        If noDisplay Then
            Return text
        Else
            ShowMessage(text, vbCritical, DefaultCaption)
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Process.Start runs on a thread-pool task, so the caller is not blocked while the program
    ''' starts. Using disposes only the Process object, not the started program. Start errors reach
    ''' the caller through Await.
    ''' </summary>
    Public Async Function LaunchProcessAsync(ByVal FilePath As String) As System.Threading.Tasks.Task
        Await System.Threading.Tasks.Task.Run(Sub()
                                                  Using startedProcess As Process = Process.Start(FilePath)
                                                  End Using
                                              End Sub)
    End Function

    ''' <summary>
    ''' メッセージBOX
    ''' </summary>
    Public Function ShowMessage(ByVal message As String, style As MsgBoxStyle, title As String) As MsgBoxResult
        ' Closes the status window before the modal box opens, so it is not left on screen behind
        ' the prompt.
        InvokeOnMainForm("")
        ' An empty title falls back to DefaultCaption.
        If title = "" Then
            title = DefaultCaption
        End If
        ShowMessage = MsgBox(message, style, title)
    End Function

End Module
