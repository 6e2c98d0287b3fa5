' Stand-in for NetOffice.ExcelApi's Application, Workbooks, Windows/Window and WorksheetFunction:
' the application of the in-memory Excel. All wrappers made with New Application(Nothing, proxy)
' share the state of proxy (ExcelState), so they see the same workbooks and options.
Imports System.Runtime.InteropServices
Imports NetOffice.ExcelApi.Enums

Namespace NetOffice.ExcelApi

    ''' <summary>The state of one running Excel: its workbooks, the active one and the options.</summary>
    Friend Class ExcelState
        Public ReadOnly Workbooks As New List(Of Workbook)
        Public ActiveWorkbook As Workbook
        Public ScreenUpdating As Boolean = True
        Public Interactive As Boolean = True
        Public EnableEvents As Boolean = True
        Public DisplayAlerts As Boolean = True
        Public Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public CopyObjectsWithCells As Boolean = True
        Public Cursor As XlMousePointer = XlMousePointer.xlDefault
        Public StatusBar As Object = False
        Public DisplayStatusBar As Boolean = True
        Public CutCopyMode As Object = False
        Public ActivePrinter As String = "PDF on Ne00:"
        Public Caller As Object
        Public Version As String = "16.0"
        Public Path As String = System.IO.Path.GetDirectoryName(GetType(ExcelState).Assembly.Location)
        Public CalculationCount As Integer
        Public NewWorkbookCount As Integer
        Public ShapeCount As Integer
        Public ReadOnly Wrappers As New List(Of WeakReference)
        Public Primary As Application

        ''' <summary>Calls raise on every live Application wrapper of this state (when events are on).</summary>
        Public Sub Raise(raise As Action(Of Application))
            If Not EnableEvents Then Return
            For Each ref As WeakReference In Wrappers.ToArray()
                Dim app As Application = TryCast(ref.Target, Application)
                If app Is Nothing Then
                    Wrappers.Remove(ref)
                Else
                    raise(app)
                End If
            Next
        End Sub

        ''' <summary>Makes wb the active workbook and raises the activation events.</summary>
        Public Sub ActivateWorkbook(wb As Workbook)
            If Object.ReferenceEquals(ActiveWorkbook, wb) Then Return
            ActiveWorkbook = wb
            If wb Is Nothing Then Return
            Dim wn As Window = wb.MainWindow
            Raise(Sub(a) a.OnWorkbookActivate(wb))
            Raise(Sub(a) a.OnWindowActivate(wb, wn))
            wb.OnActivate(wn)
        End Sub

        Public Function GetApplication() As Application
            If Primary Is Nothing Then Primary = New Application(Nothing, Me)
            Return Primary
        End Function
    End Class

    Public Class _Application
        Inherits COMObject

        Friend ReadOnly State As ExcelState

        ''' <summary>Starts a new, empty Excel.</summary>
        Public Sub New()
            Me.New(Nothing, Nothing)
        End Sub

        ''' <summary>Wraps comProxy: another Application (or its state) gives a wrapper of the same Excel.</summary>
        Public Sub New(parentObject As ICOMObject, comProxy As Object)
            MyBase.New(parentObject)
            If TypeOf comProxy Is _Application Then
                State = DirectCast(comProxy, _Application).State
            ElseIf TypeOf comProxy Is ExcelState Then
                State = DirectCast(comProxy, ExcelState)
            Else
                State = New ExcelState()
            End If
            If State.Primary Is Nothing AndAlso TypeOf Me Is Application Then State.Primary = DirectCast(Me, Application)
            State.Wrappers.Add(New WeakReference(Me))
        End Sub

        Public Overrides ReadOnly Property UnderlyingObject As Object
            Get
                Return State
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return State.GetApplication()
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me, State)
            End Get
        End Property

        ''' <summary>
        ''' Excel keeps Windows in z-order, so Windows(1) is always the active window. This stub
        ''' lists the windows workbook by workbook in open order, so index 1 is the first workbook's
        ''' first window, whichever window is active.
        ''' </summary>
        Public ReadOnly Property Windows As Windows
            Get
                Dim list As New List(Of Window)
                For Each wb As Workbook In State.Workbooks
                    list.AddRange(wb.WindowList)
                Next
                Return New Windows(Me, list)
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return State.ActiveWorkbook
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                If State.ActiveWorkbook Is Nothing Then Return Nothing
                Return State.ActiveWorkbook.MainWindow
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                If State.ActiveWorkbook Is Nothing Then Return Nothing
                Return State.ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim ws As Worksheet = TryCast(ActiveSheet, Worksheet)
                If ws Is Nothing Then Return Nothing
                Return ws.ActiveCellRange
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Dim ws As Worksheet = TryCast(ActiveSheet, Worksheet)
                If ws Is Nothing Then Return Nothing
                Return ws.SelectionRange
            End Get
        End Property

        ''' <summary>Active sheet's cells: Application.Cells / Range / Sheets as in Excel.</summary>
        Public ReadOnly Property Sheets As Sheets
            Get
                If State.ActiveWorkbook Is Nothing Then Return Nothing
                Return State.ActiveWorkbook.Sheets
            End Get
        End Property

        ''' <summary>
        ''' Excel's Worksheets holds only worksheets, while its Sheets also holds chart sheets. This
        ''' stub returns the same Sheets collection for both.
        ''' </summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        ''' <summary>What started the running macro or function (a shape name, a Range …); the host sets it.</summary>
        Public Property Caller As Object
            Get
                Return State.Caller
            End Get
            Set(value As Object)
                State.Caller = value
            End Set
        End Property

        ''' <summary>
        ''' Version and Path are read-only in Excel, and Path there is Excel's installation folder.
        ''' Here both can be set, and Path starts as the folder of this assembly.
        ''' </summary>
        Public Property Version As String
            Get
                Return State.Version
            End Get
            Set(value As String)
                State.Version = value
            End Set
        End Property

        Public Property Path As String
            Get
                Return State.Path
            End Get
            Set(value As String)
                State.Path = value
            End Set
        End Property

        Public Property ScreenUpdating As Boolean
            Get
                Return State.ScreenUpdating
            End Get
            Set(value As Boolean)
                State.ScreenUpdating = value
            End Set
        End Property

        Public Property Interactive As Boolean
            Get
                Return State.Interactive
            End Get
            Set(value As Boolean)
                State.Interactive = value
            End Set
        End Property

        Public Property EnableEvents As Boolean
            Get
                Return State.EnableEvents
            End Get
            Set(value As Boolean)
                State.EnableEvents = value
            End Set
        End Property

        Public Property DisplayAlerts As Boolean
            Get
                Return State.DisplayAlerts
            End Get
            Set(value As Boolean)
                State.DisplayAlerts = value
            End Set
        End Property

        Public Property Calculation As XlCalculation
            Get
                Return State.Calculation
            End Get
            Set(value As XlCalculation)
                State.Calculation = value
            End Set
        End Property

        Public Property CopyObjectsWithCells As Boolean
            Get
                Return State.CopyObjectsWithCells
            End Get
            Set(value As Boolean)
                State.CopyObjectsWithCells = value
            End Set
        End Property

        Public Property Cursor As XlMousePointer
            Get
                Return State.Cursor
            End Get
            Set(value As XlMousePointer)
                State.Cursor = value
            End Set
        End Property

        ''' <summary>False when Excel shows its own text, otherwise the text set.</summary>
        Public Property StatusBar As Object
            Get
                Return State.StatusBar
            End Get
            Set(value As Object)
                State.StatusBar = value
            End Set
        End Property

        Public Property DisplayStatusBar As Boolean
            Get
                Return State.DisplayStatusBar
            End Get
            Set(value As Boolean)
                State.DisplayStatusBar = value
            End Set
        End Property

        Public Property CutCopyMode As Object
            Get
                Return State.CutCopyMode
            End Get
            Set(value As Object)
                State.CutCopyMode = value
            End Set
        End Property

        Public Property ActivePrinter As String
            Get
                Return State.ActivePrinter
            End Get
            Set(value As String)
                State.ActivePrinter = value
            End Set
        End Property

        ''' <summary>Ends Excel: every workbook is closed without saving (BeforeClose is raised for each).</summary>
        Public Sub Quit()
            ' With DisplayAlerts on, Excel asks whether to save changed workbooks, and the user
            ' can stop the quit. This stub never asks.
            For Each wb As Workbook In State.Workbooks.ToList()
                wb.Close(False)
            Next
        End Sub

        ''' <summary>Formulas are only stored (no evaluation); this counts the requests.</summary>
        Public Sub Calculate()
            State.CalculationCount += 1
        End Sub

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return New WorksheetFunction(Me)
            End Get
        End Property

        ''' <summary>Converts the cell references of a formula between R1C1 and A1 style.</summary>
        Public Function ConvertFormula(formula As Object, fromReferenceStyle As XlReferenceStyle,
                                       Optional toReferenceStyle As Object = Nothing, Optional toAbsolute As Object = Nothing,
                                       Optional relativeTo As Object = Nothing) As Object
            ' toAbsolute is ignored. Excel uses it to turn references absolute or relative, while
            ' here each reference keeps its own $ or bracket form.
            Dim toStyle As XlReferenceStyle = fromReferenceStyle
            If toReferenceStyle IsNot Nothing Then toStyle = CType(toReferenceStyle, XlReferenceStyle)
            Dim baseRow As Integer = 1, baseCol As Integer = 1
            Dim rel As Range = TryCast(relativeTo, Range)
            If rel IsNot Nothing Then
                baseRow = rel.Row
                baseCol = rel.Column
            End If
            Return Addressing.ConvertFormula(CStr(formula), fromReferenceStyle, toStyle, baseRow, baseCol)
        End Function

        Friend ReadOnly Property WorkbookList As List(Of Workbook)
            Get
                Return State.Workbooks
            End Get
        End Property
    End Class

    Public Delegate Sub Application_NewWorkbookEventHandler(Wb As Workbook)
    Public Delegate Sub Application_WorkbookOpenEventHandler(Wb As Workbook)
    Public Delegate Sub Application_WorkbookActivateEventHandler(Wb As Workbook)
    Public Delegate Sub Application_WindowActivateEventHandler(Wb As Workbook, Wn As Window)
    Public Delegate Sub Application_WorkbookBeforeCloseEventHandler(Wb As Workbook, ByRef Cancel As Boolean)
    Public Delegate Sub Application_WorkbookBeforeSaveEventHandler(Wb As Workbook, SaveAsUI As Boolean, ByRef Cancel As Boolean)
    Public Delegate Sub Application_WorkbookBeforePrintEventHandler(Wb As Workbook, ByRef Cancel As Boolean)
    Public Delegate Sub Application_SheetActivateEventHandler(Sh As ICOMObject)

    ''' <summary>The Excel application. Its events are raised by the model where the matching action happens.</summary>
    Public Class Application
        Inherits _Application

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(parentObject As ICOMObject, comProxy As Object)
            MyBase.New(parentObject, comProxy)
        End Sub

        ''' <summary>Workbooks.Add.</summary>
        Public Event NewWorkbookEvent As Application_NewWorkbookEventHandler
        ''' <summary>Workbooks.Open.</summary>
        Public Event WorkbookOpenEvent As Application_WorkbookOpenEventHandler
        ''' <summary>A workbook becomes the active one.</summary>
        Public Event WorkbookActivateEvent As Application_WorkbookActivateEventHandler
        ''' <summary>A workbook window becomes the active one.</summary>
        Public Event WindowActivateEvent As Application_WindowActivateEventHandler
        ''' <summary>Workbook.Close, before anything is closed; Cancel keeps it open.</summary>
        Public Event WorkbookBeforeCloseEvent As Application_WorkbookBeforeCloseEventHandler
        ''' <summary>Workbook.Save/SaveAs, before the file is written; Cancel skips the save.</summary>
        Public Event WorkbookBeforeSaveEvent As Application_WorkbookBeforeSaveEventHandler
        ''' <summary>Worksheet.PrintOut; Cancel skips it.</summary>
        Public Event WorkbookBeforePrintEvent As Application_WorkbookBeforePrintEventHandler
        ''' <summary>Another sheet becomes the active sheet.</summary>
        Public Event SheetActivateEvent As Application_SheetActivateEventHandler

        Friend Sub OnNewWorkbook(wb As Workbook)
            RaiseEvent NewWorkbookEvent(wb)
        End Sub
        Friend Sub OnWorkbookOpen(wb As Workbook)
            RaiseEvent WorkbookOpenEvent(wb)
        End Sub
        Friend Sub OnWorkbookActivate(wb As Workbook)
            RaiseEvent WorkbookActivateEvent(wb)
        End Sub
        Friend Sub OnWindowActivate(wb As Workbook, wn As Window)
            RaiseEvent WindowActivateEvent(wb, wn)
        End Sub
        Friend Sub OnWorkbookBeforeClose(wb As Workbook, ByRef cancel As Boolean)
            RaiseEvent WorkbookBeforeCloseEvent(wb, cancel)
        End Sub
        Friend Sub OnWorkbookBeforeSave(wb As Workbook, saveAsUI As Boolean, ByRef cancel As Boolean)
            RaiseEvent WorkbookBeforeSaveEvent(wb, saveAsUI, cancel)
        End Sub
        Friend Sub OnWorkbookBeforePrint(wb As Workbook, ByRef cancel As Boolean)
            RaiseEvent WorkbookBeforePrintEvent(wb, cancel)
        End Sub
        Friend Sub OnSheetActivate(sh As ICOMObject)
            RaiseEvent SheetActivateEvent(sh)
        End Sub
    End Class

    ''' <summary>The open workbooks.</summary>
    Public Class Workbooks
        Inherits COMObject
        Implements IEnumerable(Of Workbook)

        Private ReadOnly _state As ExcelState

        Friend Sub New(parentObject As ICOMObject, state As ExcelState)
            MyBase.New(parentObject)
            _state = state
        End Sub

        Public Overrides ReadOnly Property UnderlyingObject As Object
            Get
                Return _state.Workbooks
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _state.Workbooks.Count
            End Get
        End Property

        ''' <summary>By 1-based position or by name (case-insensitive).</summary>
        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                If TypeOf index Is String Then
                    For Each wb As Workbook In _state.Workbooks
                        If String.Equals(wb.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return wb
                    Next
                    Throw Addressing.ExcelError("Subscript out of range")
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > _state.Workbooks.Count Then Throw Addressing.ExcelError("Subscript out of range")
                Return _state.Workbooks(i - 1)
            End Get
        End Property

        ''' <summary>A new workbook "BookN" with one sheet; it becomes the active workbook.</summary>
        Public Function Add(Optional template As Object = Nothing) As Workbook
            ' template is ignored. Excel builds the new workbook from a template file or a sheet
            ' type, while here every new workbook is an empty BookN with one sheet.
            _state.NewWorkbookCount += 1
            Dim wb As New Workbook(_state, "Book" & _state.NewWorkbookCount, "")
            wb.AddNewSheet()
            wb.Saved = True
            _state.Workbooks.Add(wb)
            _state.Raise(Sub(a) a.OnNewWorkbook(wb))
            _state.ActivateWorkbook(wb)
            Return wb
        End Function

        ''' <summary>
        ''' Opens the file: a workbook saved by this model is read back; any other existing file gives a
        ''' workbook of that name with one empty sheet. A workbook already open under that path is returned.
        ''' </summary>
        Public Function Open(fileName As String, Optional updateLinks As Object = Nothing, Optional [readOnly] As Object = Nothing,
                             Optional format As Object = Nothing, Optional password As Object = Nothing,
                             Optional writeResPassword As Object = Nothing, Optional ignoreReadOnlyRecommended As Object = Nothing,
                             Optional origin As Object = Nothing, Optional delimiter As Object = Nothing,
                             Optional editable As Object = Nothing, Optional notify As Object = Nothing,
                             Optional converter As Object = Nothing, Optional addToMru As Object = Nothing,
                             Optional local As Object = Nothing, Optional corruptLoad As Object = Nothing) As Workbook
            ' Of the optional arguments only readOnly is used. Passwords, updateLinks, format,
            ' delimiter and the rest are ignored, unlike in Excel.
            Dim fullPath As String = System.IO.Path.GetFullPath(fileName)
            For Each already As Workbook In _state.Workbooks
                If String.Equals(already.FullName, fullPath, StringComparison.OrdinalIgnoreCase) Then
                    _state.ActivateWorkbook(already)
                    Return already
                End If
            Next
            If Not System.IO.File.Exists(fullPath) Then
                Throw Addressing.ExcelError("'" & fileName & "' could not be found.")
            End If
            Dim wb As New Workbook(_state, System.IO.Path.GetFileName(fullPath), System.IO.Path.GetDirectoryName(fullPath))
            If [readOnly] IsNot Nothing Then wb.ReadOnly = CBool([readOnly])
            If Not WorkbookFile.Load(wb, fullPath) Then wb.AddNewSheet()
            wb.Saved = True
            _state.Workbooks.Add(wb)
            _state.Raise(Sub(a) a.OnWorkbookOpen(wb))
            _state.ActivateWorkbook(wb)
            Return wb
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Workbook) Implements IEnumerable(Of Workbook).GetEnumerator
            Return _state.Workbooks.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A list of windows (of the application or of one workbook).</summary>
    Public Class Windows
        Inherits COMObject
        Implements IEnumerable(Of Window)

        Private ReadOnly _items As List(Of Window)

        Friend Sub New(parentObject As ICOMObject, items As List(Of Window))
            MyBase.New(parentObject)
            _items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Window
            Get
                If TypeOf index Is String Then
                    For Each wn As Window In _items
                        If String.Equals(CStr(wn.Caption), CStr(index), StringComparison.OrdinalIgnoreCase) Then Return wn
                    Next
                    Throw Addressing.ExcelError("Subscript out of range")
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > _items.Count Then Throw Addressing.ExcelError("Subscript out of range")
                Return _items(i - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Window) Implements IEnumerable(Of Window).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A workbook window: its caption, view options and scroll position.</summary>
    Public Class Window
        Inherits COMObject

        Private ReadOnly _workbook As Workbook
        Private _caption As Object

        Friend Sub New(wb As Workbook)
            MyBase.New(wb)
            _workbook = wb
        End Sub

        ''' <summary>The workbook shown.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return _workbook
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _workbook.Application
            End Get
        End Property

        ''' <summary>The workbook's name unless set otherwise.</summary>
        Public Property Caption As Object
            Get
                If _caption Is Nothing Then Return _workbook.Name
                Return _caption
            End Get
            Set(value As Object)
                _caption = value
            End Set
        End Property

        Public Property DisplayGridlines As Boolean = True
        Public Property DisplayHeadings As Boolean = True
        Public Property DisplayWorkbookTabs As Boolean = True
        Public Property ScrollRow As Integer = 1
        Public Property ScrollColumn As Integer = 1
        Public Property Zoom As Object = 100
        Public Property Visible As Boolean = True
        Public Property WindowState As Integer = -4137
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double = 800
        Public Property Height As Double = 600
        ''' <summary>
        ''' Excel's Hwnd is read-only and gives the real window handle. Here it stays 0 unless set.
        ''' </summary>
        Public Property Hwnd As Integer

        ''' <summary>Size in points of the part of the window that shows cells.</summary>
        Public Property UsableWidth As Double = 960
        ''' <summary>
        ''' UsableWidth and UsableHeight are read-only in Excel and follow the real window. Here
        ''' they are fixed defaults that callers may set, and VisibleRange is computed from them.
        ''' </summary>
        Public Property UsableHeight As Double = 480

        ''' <summary>The cells shown: from ScrollRow/ScrollColumn as far as the usable size reaches at the zoom.</summary>
        Public ReadOnly Property VisibleRange As Range
            Get
                Dim ws As Worksheet = TryCast(_workbook.ActiveSheet, Worksheet)
                If ws Is Nothing Then Return Nothing
                Dim factor As Double = CDbl(Zoom) / 100.0
                Dim r2 As Integer = ScrollRow
                Do While r2 < Addressing.MaxRows AndAlso (ws.TopOf(r2 + 1) - ws.TopOf(ScrollRow)) * factor < UsableHeight
                    r2 += 1
                Loop
                Dim c2 As Integer = ScrollColumn
                Do While c2 < Addressing.MaxColumns AndAlso (ws.LeftOf(c2 + 1) - ws.LeftOf(ScrollColumn)) * factor < UsableWidth
                    c2 += 1
                Loop
                Return ws.MakeRange(New CellArea(ScrollRow, ScrollColumn, r2, c2))
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return _workbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim ws As Worksheet = TryCast(_workbook.ActiveSheet, Worksheet)
                If ws Is Nothing Then Return Nothing
                Return ws.ActiveCellRange
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Dim ws As Worksheet = TryCast(_workbook.ActiveSheet, Worksheet)
                If ws Is Nothing Then Return Nothing
                Return ws.SelectionRange
            End Get
        End Property

        ''' <summary>Makes this window (and its workbook) the active one.</summary>
        Public Function Activate() As Object
            _workbook.Activate()
            Return Nothing
        End Function
    End Class

    ''' <summary>The worksheet functions the add-in calls.</summary>
    Public Class WorksheetFunction
        Inherits COMObject

        Friend Sub New(parentObject As ICOMObject)
            MyBase.New(parentObject)
        End Sub

        ''' <summary>Turns a row into a column and back: a 1-D array gives an (n,1) array, a 2-D array is flipped.</summary>
        Public Function Transpose(arg1 As Object) As Object
            Dim src As Array = TryCast(arg1, Array)
            If src Is Nothing Then
                Dim single1(0, 0) As Object
                single1(0, 0) = arg1
                Return Addressing.OneBased(single1)
            End If
            If src.Rank = 1 Then
                Dim n As Integer = src.Length
                Dim result As Object(,) = CType(Array.CreateInstance(GetType(Object), New Integer() {n, 1}, New Integer() {1, 1}), Object(,))
                Dim k As Integer = 1
                For Each v As Object In src
                    result(k, 1) = v
                    k += 1
                Next
                Return result
            End If
            Dim rows As Integer = src.GetLength(0), cols As Integer = src.GetLength(1)
            Dim lb0 As Integer = src.GetLowerBound(0), lb1 As Integer = src.GetLowerBound(1)
            If cols = 1 Then
                ' A one-column array gives a 1-D array (a row), as in Excel.
                Dim flat As Array = Array.CreateInstance(GetType(Object), New Integer() {rows}, New Integer() {1})
                For r As Integer = 0 To rows - 1
                    flat.SetValue(src.GetValue(lb0 + r, lb1), r + 1)
                Next
                Return flat
            End If
            Dim t As Object(,) = CType(Array.CreateInstance(GetType(Object), New Integer() {cols, rows}, New Integer() {1, 1}), Object(,))
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To cols - 1
                    t(c + 1, r + 1) = src.GetValue(lb0 + r, lb1 + c)
                Next
            Next
            Return t
        End Function
    End Class

End Namespace
