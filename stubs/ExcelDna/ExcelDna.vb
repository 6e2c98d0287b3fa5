' Stand-in for Excel-DNA's integration library (assembly ExcelDna.Integration), which needs Excel and
' its native loader. Only the types and members that the MIBETOR add-in calls, plus what a host
' (examples/ExcelHost) must set in place of Excel: ExcelDnaUtil.Application, ExcelDnaUtil.WindowHandle
' and the answer to XlCall.xlSheetNm. Custom task panes are real WinForms controls shown in a plain Form.
Imports System.Windows.Forms

Namespace ExcelDna.Integration

    ''' <summary>The add-in's start and end, called by the host when it loads and unloads the add-in.</summary>
    Public Interface IExcelAddIn
        Sub AutoOpen()
        Sub AutoClose()
    End Interface

    Public NotInheritable Class ExcelDnaUtil
        Private Sub New()
        End Sub

        ''' <summary>The Excel Application object; set by the host before the add-in is opened.</summary>
        Public Shared Property Application As Object

        ''' <summary>The handle of Excel's main window; set by the host to its own main window.</summary>
        Public Shared Property WindowHandle As IntPtr

        ''' <summary>The host has no Function Wizard, so a function is never called from one.</summary>
        Public Shared Function IsInFunctionWizard() As Boolean
            Return False
        End Function
    End Class

    ''' <summary>A block of cells on one sheet; rows and columns are zero-based.</summary>
    Public Class ExcelReference
        Public Sub New(rowFirst As Integer, rowLast As Integer, columnFirst As Integer, columnLast As Integer, sheetId As IntPtr)
            Me.RowFirst = rowFirst
            Me.RowLast = rowLast
            Me.ColumnFirst = columnFirst
            Me.ColumnLast = columnLast
            Me.SheetId = sheetId
        End Sub

        Public ReadOnly Property RowFirst As Integer
        Public ReadOnly Property RowLast As Integer
        Public ReadOnly Property ColumnFirst As Integer
        Public ReadOnly Property ColumnLast As Integer
        Public ReadOnly Property SheetId As IntPtr
    End Class

    ''' <summary>Calls into Excel's C API. Only xlSheetNm is served; the host names the sheets.</summary>
    Public NotInheritable Class XlCall
        Private Sub New()
        End Sub

        Public Const xlSheetNm As Integer = 5 Or &H4000

        ''' <summary>Set by the host: gives "[Book]Sheet" for a sheet id of an ExcelReference.</summary>
        Public Shared Property SheetNameProvider As Func(Of IntPtr, String)

        Public Shared Function Excel(xlFunction As Integer, ParamArray parameters As Object()) As Object
            Select Case xlFunction
                Case xlSheetNm
                    Dim reference As ExcelReference = TryCast(If(parameters.Length > 0, parameters(0), Nothing), ExcelReference)
                    If reference Is Nothing Then Throw New ArgumentException("xlSheetNm needs an ExcelReference.")
                    If SheetNameProvider Is Nothing Then Throw New InvalidOperationException("No host answers xlSheetNm.")
                    Return SheetNameProvider(reference.SheetId)
                Case Else
                    Throw New NotSupportedException("XlCall function " & xlFunction & " is not served by this stand-in.")
            End Select
        End Function
    End Class

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
    Public Class ExcelFunctionAttribute
        Inherits Attribute
        Public Name As String
        Public Description As String
        Public Category As String
    End Class

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
    Public Class ExcelCommandAttribute
        Inherits Attribute
        Public Name As String
    End Class

    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.ReturnValue, AllowMultiple:=False)>
    Public Class ExcelArgumentAttribute
        Inherits Attribute
        Public Name As String
        Public Description As String
        Public AllowReference As Boolean
    End Class

End Namespace

Namespace ExcelDna.Integration.CustomUI

    ''' <summary>Base of the add-in's ribbon; the host asks it for the customUI XML and calls the
    ''' callbacks that the XML names on it.</summary>
    Public MustInherit Class ExcelRibbon
        ''' <summary>Without a .dna file there is no customUI unless the subclass gives one.</summary>
        Public Overridable Function GetCustomUI(RibbonID As String) As String
            Return Nothing
        End Function
    End Class

    ''' <summary>The control a ribbon callback is made for.</summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

    ''' <summary>The ribbon given to the onLoad callback.</summary>
    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
    End Interface

    Public Enum MsoCTPDockPosition
        msoCTPDockPositionLeft = 0
    End Enum

    Public Enum MsoCTPDockPositionRestrict
        msoCTPDockPositionRestrictNone = 0
    End Enum

    Public Delegate Sub CustomTaskPaneEvents_VisibleStateChangeEventHandler(CustomTaskPaneInst As CustomTaskPane)
    Public Delegate Sub CustomTaskPaneEvents_DockPositionStateChangeEventHandler(CustomTaskPaneInst As CustomTaskPane)

    Public Interface CustomTaskPaneEvents_Event
        Event VisibleStateChange As CustomTaskPaneEvents_VisibleStateChangeEventHandler
        Event DockPositionStateChange As CustomTaskPaneEvents_DockPositionStateChangeEventHandler
    End Interface

    Public Interface ICustomTaskPaneEvents
        Inherits CustomTaskPaneEvents_Event
    End Interface

    Public Interface ICustomTaskPane
        ReadOnly Property Title As String
        ReadOnly Property Application As Object
        ReadOnly Property Window As Object
        Property Visible As Boolean
        ReadOnly Property ContentControl As Object
        Property Height As Integer
        Property Width As Integer
        Property DockPosition As MsoCTPDockPosition
        Property DockPositionRestrict As MsoCTPDockPositionRestrict
        Sub Delete()
    End Interface

    Public Interface CustomTaskPane
        Inherits ICustomTaskPane, ICustomTaskPaneEvents
    End Interface

    Public NotInheritable Class CustomTaskPaneFactory
        Private Sub New()
        End Sub

        ''' <summary>Makes the pane's control from its type (a UserControl with a public New()).</summary>
        Public Shared Function CreateCustomTaskPane(userControlType As Type, title As String) As CustomTaskPane
            Return CreateCustomTaskPane(Activator.CreateInstance(userControlType), title)
        End Function

        Public Shared Function CreateCustomTaskPane(userControl As Object, title As String) As CustomTaskPane
            Return New HostedTaskPane(CType(userControl, Control), title)
        End Function
    End Class

    ''' <summary>A task pane of the active Excel window: hidden at first; when shown, its control
    ''' fills a plain window at the dock side of the screen. Closing that window hides the pane.</summary>
    Friend NotInheritable Class HostedTaskPane
        Implements CustomTaskPane

        Private ReadOnly _title As String
        Private ReadOnly _control As Control
        Private ReadOnly _application As Object
        Private ReadOnly _window As Object
        Private _form As Form
        Private _visible As Boolean
        Private _width As Integer
        Private _height As Integer
        Private _dockPosition As MsoCTPDockPosition = MsoCTPDockPosition.msoCTPDockPositionLeft
        Private _dockRestrict As MsoCTPDockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone

        Public Event VisibleStateChange As CustomTaskPaneEvents_VisibleStateChangeEventHandler Implements CustomTaskPaneEvents_Event.VisibleStateChange
        Public Event DockPositionStateChange As CustomTaskPaneEvents_DockPositionStateChangeEventHandler Implements CustomTaskPaneEvents_Event.DockPositionStateChange

        Friend Sub New(control As Control, title As String)
            _control = control
            _title = title
            _application = ExcelDnaUtil.Application
            If _application IsNot Nothing Then
                Dim windowProperty = _application.GetType().GetProperty("ActiveWindow")
                If windowProperty IsNot Nothing Then _window = windowProperty.GetValue(_application, Nothing)
            End If
            _width = control.Width
            _height = control.Height
        End Sub

        Public ReadOnly Property Title As String Implements ICustomTaskPane.Title
            Get
                Return _title
            End Get
        End Property

        Public ReadOnly Property Application As Object Implements ICustomTaskPane.Application
            Get
                Return _application
            End Get
        End Property

        Public ReadOnly Property Window As Object Implements ICustomTaskPane.Window
            Get
                Return _window
            End Get
        End Property

        Public ReadOnly Property ContentControl As Object Implements ICustomTaskPane.ContentControl
            Get
                Return _control
            End Get
        End Property

        Public Property Visible As Boolean Implements ICustomTaskPane.Visible
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                If value Then
                    EnsureForm()
                    _form.Show()
                ElseIf _form IsNot Nothing Then
                    _form.Hide()
                End If
                RaiseEvent VisibleStateChange(Me)
            End Set
        End Property

        Public Property Width As Integer Implements ICustomTaskPane.Width
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                If _form IsNot Nothing Then _form.ClientSize = New Drawing.Size(_width, _form.ClientSize.Height)
            End Set
        End Property

        Public Property Height As Integer Implements ICustomTaskPane.Height
            Get
                Return _height
            End Get
            Set(value As Integer)
                _height = value
                If _form IsNot Nothing Then _form.ClientSize = New Drawing.Size(_form.ClientSize.Width, _height)
            End Set
        End Property

        Public Property DockPosition As MsoCTPDockPosition Implements ICustomTaskPane.DockPosition
            Get
                Return _dockPosition
            End Get
            Set(value As MsoCTPDockPosition)
                If value = _dockPosition Then Return
                _dockPosition = value
                RaiseEvent DockPositionStateChange(Me)
            End Set
        End Property

        Public Property DockPositionRestrict As MsoCTPDockPositionRestrict Implements ICustomTaskPane.DockPositionRestrict
            Get
                Return _dockRestrict
            End Get
            Set(value As MsoCTPDockPositionRestrict)
                _dockRestrict = value
            End Set
        End Property

        Public Sub Delete() Implements ICustomTaskPane.Delete
            _visible = False
            If _form IsNot Nothing Then
                RemoveHandler _form.FormClosing, AddressOf OnFormClosing
                _form.Dispose()
                _form = Nothing
            End If
            _control.Dispose()
        End Sub

        Private Sub EnsureForm()
            If _form IsNot Nothing Then Return
            Dim screenArea As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
            ' Left docking (the only position the add-in uses): at the left edge of the screen, from below
            ' Excel's main window (its ribbon) to the bottom, so that neither covers the other.
            Dim main As Control = Control.FromHandle(ExcelDnaUtil.WindowHandle)
            Dim top As Integer = If(main Is Nothing, screenArea.Top, main.Bounds.Bottom)
            _height = screenArea.Bottom - top
            _form = New Form With {
                .Text = _title,
                .ShowInTaskbar = False,
                .StartPosition = FormStartPosition.Manual,
                .ClientSize = New Drawing.Size(_width, _height)}
            _form.Location = New Drawing.Point(screenArea.Left, top)
            _control.Dock = DockStyle.Fill
            _form.Controls.Add(_control)
            AddHandler _form.FormClosing, AddressOf OnFormClosing
        End Sub

        ' The pane's close box hides the pane, as in Excel; the pane stays until Delete.
        Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Visible = False
            End If
        End Sub
    End Class

End Namespace
