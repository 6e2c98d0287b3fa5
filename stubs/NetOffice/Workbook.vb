' Stand-in for NetOffice.ExcelApi's Workbook/_Workbook and Sheets: a workbook of the in-memory
' Excel with its sheets, defined names, window, protection and saved state. Save/SaveAs/Close do
' their work on the model (files are written by WorkbookFile) and raise the workbook events.
Imports NetOffice.ExcelApi.Enums

Namespace NetOffice.ExcelApi

    Public Delegate Sub Workbook_SheetActivateEventHandler(Sh As ICOMObject)
    Public Delegate Sub Workbook_ActivateEventHandler()
    Public Delegate Sub Workbook_WindowActivateEventHandler(Wn As Window)
    Public Delegate Sub Workbook_BeforeCloseEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub Workbook_BeforeSaveEventHandler(SaveAsUI As Boolean, ByRef Cancel As Boolean)
    Public Delegate Sub Workbook_BeforePrintEventHandler(ByRef Cancel As Boolean)

    Public Class _Workbook
        Inherits COMObject

        Friend ReadOnly State As ExcelState
        Friend ReadOnly SheetList As New List(Of Worksheet)
        Friend ReadOnly NameList As New List(Of Name)
        Friend ReadOnly WindowList As New List(Of Window)
        Friend ActiveSheetItem As Worksheet
        Friend IsClosed As Boolean
        Private _name As String
        Private _path As String
        Private _password As String
        Private _protectStructure As Boolean
        Private _saved As Boolean = True

        Friend Sub New(state As ExcelState, name As String, folder As String)
            MyBase.New(state.GetApplication())
            Me.State = state
            _name = name
            _path = folder
        End Sub

        Friend ReadOnly Property MainWindow As Window
            Get
                If WindowList.Count = 0 Then WindowList.Add(New Window(DirectCast(Me, Workbook)))
                Return WindowList(0)
            End Get
        End Property

        ''' <summary>Adds an empty sheet "SheetN" at the end and makes it active if it is the only one.</summary>
        Friend Function AddNewSheet(Optional position As Integer = -1) As Worksheet
            Dim n As Integer = SheetList.Count + 1
            Do While FindSheet("Sheet" & n) IsNot Nothing
                n += 1
            Loop
            Dim ws As New Worksheet(DirectCast(Me, Workbook), "Sheet" & n)
            If position < 0 OrElse position > SheetList.Count Then
                SheetList.Add(ws)
            Else
                SheetList.Insert(position, ws)
            End If
            If ActiveSheetItem Is Nothing Then ActiveSheetItem = ws
            _saved = False
            Return ws
        End Function

        Friend Function FindSheet(sheetName As String) As Worksheet
            For Each ws As Worksheet In SheetList
                If String.Equals(ws.Name, sheetName, StringComparison.OrdinalIgnoreCase) Then Return ws
            Next
            Return Nothing
        End Function

        Friend Sub MarkChanged()
            _saved = False
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return State.GetApplication()
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return State.GetApplication()
            End Get
        End Property

        ''' <summary>The file name ("Book1" until saved).</summary>
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>The folder of the file ("" until saved).</summary>
        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                If String.IsNullOrEmpty(_path) Then Return _name
                Return System.IO.Path.Combine(_path, _name)
            End Get
        End Property

        ''' <summary>
        ''' Settable in this stub, unlike Excel's Workbook.ReadOnly, which can only be read. Save
        ''' and SaveAs in this class do not check the flag, so a workbook marked read-only is still
        ''' written.
        ''' </summary>
        Public Property [ReadOnly] As Boolean

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me, DirectCast(Me, Workbook))
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me, DirectCast(Me, Workbook))
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return ActiveSheetItem
            End Get
        End Property

        ''' <summary>All defined names of the workbook, the sheet-level ones included.</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me, DirectCast(Me, Workbook), Nothing)
            End Get
        End Property

        Public ReadOnly Property Windows As Windows
            Get
                Dim main As Window = MainWindow
                Return New Windows(Me, WindowList)
            End Get
        End Property

        ''' <summary>True until a cell, sheet, name or shape is changed; set True again by saving.</summary>
        Public Property Saved As Boolean
            Get
                Return _saved
            End Get
            Set(value As Boolean)
                _saved = value
            End Set
        End Property

        Public ReadOnly Property ProtectStructure As Boolean
            Get
                Return _protectStructure
            End Get
        End Property

        ''' <summary>Adding, removing, renaming or moving sheets fails while the structure is protected, as in Excel.</summary>
        Friend Sub CheckStructure()
            If _protectStructure Then Throw Addressing.ExcelError("Workbook is protected and cannot be changed.")
        End Sub

        ''' <summary>
        ''' The windows argument is ignored in this stub, unlike Excel, where True also protects the
        ''' workbook's windows. The password is only stored here and is compared by Unprotect.
        ''' </summary>
        Public Sub Protect(Optional password As Object = Nothing, Optional [structure] As Object = Nothing, Optional windows As Object = Nothing)
            _protectStructure = If([structure] Is Nothing, True, CBool([structure]))
            _password = If(password Is Nothing, Nothing, CStr(password))
        End Sub

        ''' <summary>Removes the structure protection; a wrong password fails as in Excel.</summary>
        Public Sub Unprotect(Optional password As Object = Nothing)
            If Not String.IsNullOrEmpty(_password) AndAlso Not String.Equals(_password, If(password Is Nothing, "", CStr(password))) Then
                Throw Addressing.ExcelError("The password you supplied is not correct.")
            End If
            _protectStructure = False
            _password = Nothing
        End Sub

        ''' <summary>Refreshes external data; the model holds no data connections, so nothing changes.</summary>
        Public Sub RefreshAll()
        End Sub

        ''' <summary>Makes this the active workbook (raises WorkbookActivate/WindowActivate and Activate).</summary>
        Public Sub Activate()
            State.ActivateWorkbook(DirectCast(Me, Workbook))
        End Sub

        ''' <summary>Writes the workbook to its file (raises BeforeSave first; Cancel skips the save).</summary>
        Public Sub Save()
            Dim target As String = FullName
            If String.IsNullOrEmpty(_path) Then target = System.IO.Path.Combine(Environment.CurrentDirectory, _name & ".xlsx")
            SaveTo(target, False)
        End Sub

        ''' <summary>
        ''' Only filename and fileFormat are used. The password, backup, access-mode and
        ''' read-only-recommended arguments are ignored, unlike Excel, which applies them to the
        ''' saved file. SaveTo writes the model's XML through WorkbookFile.Save, whatever fileFormat
        ''' asks for.
        ''' </summary>
        Public Sub SaveAs(Optional filename As Object = Nothing, Optional fileFormat As Object = Nothing, Optional password As Object = Nothing,
                          Optional writeResPassword As Object = Nothing, Optional readOnlyRecommended As Object = Nothing,
                          Optional createBackup As Object = Nothing, Optional accessMode As Object = Nothing,
                          Optional conflictResolution As Object = Nothing, Optional addToMru As Object = Nothing,
                          Optional textCodepage As Object = Nothing, Optional textVisualLayout As Object = Nothing,
                          Optional local As Object = Nothing)
            Dim target As String = If(filename Is Nothing, FullName, CStr(filename))
            If System.IO.Path.GetExtension(target) = "" Then
                ' When the name has no extension, Excel adds the one that belongs to fileFormat
                ' (for example .csv for xlCSV). This stub adds .xls for xlExcel8 and .xlsx for
                ' every other format.
                target &= If(fileFormat IsNot Nothing AndAlso CInt(fileFormat) = XlFileFormat.xlExcel8, ".xls", ".xlsx")
            End If
            SaveTo(System.IO.Path.GetFullPath(target), False)
        End Sub

        Public Sub SaveCopyAs(filename As Object)
            WorkbookFile.Save(DirectCast(Me, Workbook), System.IO.Path.GetFullPath(CStr(filename)))
        End Sub

        Private Sub SaveTo(target As String, saveAsUI As Boolean)
            Dim wb As Workbook = DirectCast(Me, Workbook)
            Dim cancel As Boolean = False
            State.Raise(Sub(a) a.OnWorkbookBeforeSave(wb, saveAsUI, cancel))
            If State.EnableEvents Then wb.OnBeforeSave(saveAsUI, cancel)
            If cancel Then Return
            WorkbookFile.Save(wb, target)
            _name = System.IO.Path.GetFileName(target)
            _path = System.IO.Path.GetDirectoryName(target)
            _saved = True
        End Sub

        ''' <summary>
        ''' Closes the workbook (BeforeClose first; Cancel keeps it open). SaveChanges True saves it (to
        ''' filename when given); the next open workbook becomes the active one.
        ''' </summary>
        Public Sub Close(Optional saveChanges As Object = Nothing, Optional filename As Object = Nothing, Optional routeWorkbook As Object = Nothing)
            If IsClosed Then Return
            Dim wb As Workbook = DirectCast(Me, Workbook)
            Dim cancel As Boolean = False
            State.Raise(Sub(a) a.OnWorkbookBeforeClose(wb, cancel))
            If State.EnableEvents Then wb.OnBeforeClose(cancel)
            If cancel Then Return
            If saveChanges IsNot Nothing AndAlso CBool(saveChanges) Then
                If filename IsNot Nothing Then SaveAs(filename) Else Save()
            End If
            IsClosed = True
            State.Workbooks.Remove(wb)
            If Object.ReferenceEquals(State.ActiveWorkbook, wb) Then
                State.ActiveWorkbook = Nothing
                If State.Workbooks.Count > 0 Then State.ActivateWorkbook(State.Workbooks(State.Workbooks.Count - 1))
            End If
        End Sub
    End Class

    ''' <summary>A workbook with its events.</summary>
    Public Class Workbook
        Inherits _Workbook

        Friend Sub New(state As ExcelState, name As String, folder As String)
            MyBase.New(state, name, folder)
        End Sub

        ''' <summary>Another sheet of this workbook becomes the active sheet.</summary>
        Public Event SheetActivateEvent As Workbook_SheetActivateEventHandler
        ''' <summary>The workbook becomes the active one.</summary>
        Public Event ActivateEvent As Workbook_ActivateEventHandler
        ''' <summary>A window of the workbook becomes the active one.</summary>
        Public Event WindowActivateEvent As Workbook_WindowActivateEventHandler
        ''' <summary>Close, before anything is closed.</summary>
        Public Event BeforeCloseEvent As Workbook_BeforeCloseEventHandler
        ''' <summary>Save/SaveAs, before the file is written.</summary>
        Public Event BeforeSaveEvent As Workbook_BeforeSaveEventHandler
        ''' <summary>PrintOut of one of its sheets.</summary>
        Public Event BeforePrintEvent As Workbook_BeforePrintEventHandler

        Friend Sub OnSheetActivate(sh As Worksheet)
            If Not State.EnableEvents Then Return
            RaiseEvent SheetActivateEvent(sh)
            State.Raise(Sub(a) a.OnSheetActivate(sh))
        End Sub

        Friend Sub OnActivate(wn As Window)
            If Not State.EnableEvents Then Return
            RaiseEvent ActivateEvent()
            RaiseEvent WindowActivateEvent(wn)
        End Sub

        Friend Sub OnBeforeClose(ByRef cancel As Boolean)
            RaiseEvent BeforeCloseEvent(cancel)
        End Sub

        Friend Sub OnBeforeSave(saveAsUI As Boolean, ByRef cancel As Boolean)
            RaiseEvent BeforeSaveEvent(saveAsUI, cancel)
        End Sub

        Friend Function OnBeforePrint() As Boolean
            Dim cancel As Boolean = False
            Dim wb As Workbook = Me
            State.Raise(Sub(a) a.OnWorkbookBeforePrint(wb, cancel))
            If State.EnableEvents Then RaiseEvent BeforePrintEvent(cancel)
            Return cancel
        End Function
    End Class

    ''' <summary>The sheets of a workbook (Worksheets and Sheets are the same list here).</summary>
    Public Class Sheets
        Inherits COMObject
        Implements IEnumerable(Of Object)

        Private ReadOnly _workbook As Workbook

        Friend Sub New(parentObject As ICOMObject, wb As Workbook)
            MyBase.New(parentObject)
            _workbook = wb
        End Sub

        Public Overrides ReadOnly Property UnderlyingObject As Object
            Get
                Return _workbook.SheetList
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _workbook
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _workbook.SheetList.Count
            End Get
        End Property

        ''' <summary>By 1-based position or by name (case-insensitive); a missing sheet fails as in Excel.</summary>
        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                If TypeOf index Is String Then
                    Dim ws As Worksheet = _workbook.FindSheet(CStr(index))
                    If ws Is Nothing Then Throw Addressing.ExcelError("Subscript out of range")
                    Return ws
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > _workbook.SheetList.Count Then Throw Addressing.ExcelError("Subscript out of range")
                Return _workbook.SheetList(i - 1)
            End Get
        End Property

        ''' <summary>Adds an empty sheet before/after the given one (default: before the active one) and activates it.</summary>
        Public Function Add(Optional before As Object = Nothing, Optional after As Object = Nothing, Optional count As Object = Nothing, Optional type As Object = Nothing) As Object
            _workbook.CheckStructure()
            ' The type argument is ignored, so a worksheet is added every time, unlike Excel,
            ' which adds a chart sheet when type is xlChart.
            Dim n As Integer = If(count Is Nothing, 1, CInt(count))
            Dim ws As Worksheet = Nothing
            For k As Integer = 1 To n
                Dim position As Integer
                If TypeOf before Is Worksheet Then
                    position = _workbook.SheetList.IndexOf(DirectCast(before, Worksheet))
                ElseIf TypeOf after Is Worksheet Then
                    position = _workbook.SheetList.IndexOf(DirectCast(after, Worksheet)) + 1
                Else
                    position = Math.Max(0, _workbook.SheetList.IndexOf(_workbook.ActiveSheetItem))
                End If
                ws = _workbook.AddNewSheet(position)
            Next
            ws.Activate()
            Return ws
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Object) Implements IEnumerable(Of Object).GetEnumerator
            Return _workbook.SheetList.Cast(Of Object)().ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
