' Keeps custom task panes for Excel windows, keyed by window caption with a trailing "\a" removed,
' at a level set by AppModule.TimeoutSeconds. Window activation creates panes lazily.
' ActivePaneVisible reads or sets the active window's pane and records the choice in ActiveConfig.
' Pane visibility changes invalidate ribbon controls so they refresh. Option Compare Text makes
' the caption suffix test case-insensitive, so "Book1\A" also becomes "Book1".
Option Compare Text

Imports System.IO.Compression
Imports System.Security.Cryptography
Imports ExcelDna.Integration.CustomUI
Imports Microsoft.VisualBasic.Logging
Imports System.Windows.Forms
Imports System.Timers
Partial Class CaseInsensitiveMatchers
    Friend Sub EnsureTaskPane(ByVal window As NetOffice.ExcelApi.Window) Handles Workbook.WindowActivateEvent
        ' Below 12 nothing is created and the ribbon is not invalidated.
        If AppModule.TimeoutSeconds < 12 Then Exit Sub
        Dim windowKey As String = CStr(window.Caption)
        If Right(windowKey, 2) = "\a" Then
            windowKey = Left(windowKey, Len(windowKey) - 2)
        End If
        Dim createPane As Boolean
        ' At 15 or more each caption key gets its own pane; from 12 to 14 only the first activated
        ' window gets one, because the count check stops any further pane.
        If AppModule.TimeoutSeconds >= 15 Then
            createPane = Not _taskPanes.ContainsKey(windowKey)
        Else
            createPane = _taskPanes.Count < 1
        End If
        If createPane Then
            ' Create formula input pane
            Try
                Dim taskPane As CustomTaskPane = CustomTaskPaneFactory.CreateCustomTaskPane(GetType(MIBETOR.cInvTaskPaneControl), "Enhanced Function Inputs")
                taskPane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionLeft
                taskPane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
                taskPane.Width = 300
                ' A new pane starts in the stored Extended state, which the property setter keeps
                ' current.
                taskPane.Visible = CBool(AppModule.ActiveConfig(AppConstants.SettingKey.Extended))
                AddHandler taskPane.VisibleStateChange, AddressOf OnPaneVisibleChanged
                ' The pane is stored only after setup succeeds, so a failed creation is retried on
                ' the next activation.
                _taskPanes.Add(windowKey, taskPane)
            Catch ex As Exception
                AppModule.ShowMessage("Error opening Input Sidebar: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            End Try

        End If
        If AppModule.RibbonUi IsNot Nothing Then AppModule.RibbonUi.InvalidateControl(AppModule.RemoteAddress)
    End Sub
    Friend Property ActivePaneVisible() As Boolean
        Set(ByVal value As Boolean)
            Dim windowKey As String = CStr(ExcelExportHelper.ExcelApplication.ActiveWindow.Caption)
            If Right(windowKey, 2) = "\a" Then
                windowKey = Left(windowKey, Len(windowKey) - 2)
            End If
            ' Below 15 the setter changes no pane but still records the setting.
            If AppModule.TimeoutSeconds >= 15 Then
                If _taskPanes.ContainsKey(windowKey) Then
                    If _taskPanes.Item(windowKey).Visible <> value Then
                        _taskPanes.Item(windowKey).Visible = value
                    End If
                End If
            End If
            AppModule.ActiveConfig(AppConstants.SettingKey.Extended) = value
        End Set
        Get
            Dim windowKey As String = CStr(ExcelExportHelper.ExcelApplication.ActiveWindow.Caption)
            ' The getter returns False below 15 or when the active window has no pane, even if the
            ' stored setting is True.
            If AppModule.TimeoutSeconds >= 12 Then
                If Right(windowKey, 2) = "\a" Then
                    windowKey = Left(windowKey, Len(windowKey) - 2)
                End If
                If AppModule.TimeoutSeconds >= 15 Then
                    If _taskPanes.ContainsKey(windowKey) Then
                        Return _taskPanes.Item(windowKey).Visible
                    End If
                End If
            End If
            Return False
        End Get
    End Property
    Protected Sub OnPaneVisibleChanged(ByVal pane As CustomTaskPane)
        If AppModule.RibbonUi IsNot Nothing Then AppModule.RibbonUi.InvalidateControl("\a")
    End Sub
    Private Sub PersistPaneKey() Handles Workbook.ActivateEvent
        ExcelExportHelper.EmptyString = _batchName
    End Sub
    Private Sub OnStartup()
        Try
            ' Any failure while saving is ignored.
            SaveValue(AppConstants.SettingKey2.StartupMode, "\a")
        Catch ex As Exception
        End Try
    End Sub
End Class
