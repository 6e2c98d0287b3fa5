' Host example: does the part of Excel and of the Excel-DNA loader for the MIBETOR add-in, no more.
' It makes the in-memory Excel (NetOffice stand-in) with the workbooks named on the command line,
' loads MIBETOR.dll, opens it (IExcelAddIn.AutoOpen), shows its ribbon controls as buttons in one
' window and calls the callbacks the customUI XML names; --click and --run script it.
'
'   ExcelHost [WORKBOOK ...] [--addin PATH] [--click ID ...] [--caller NAME] [--run NAME [ARG ...]] [--stay]
'
' Steps (--click, --caller, --run) run in the order given, then the host exits unless --stay.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports ExcelDna.Integration
Imports ExcelDna.Integration.CustomUI
Imports NetOffice.ExcelApi

Public Module Program

    Private _excel As NetOffice.ExcelApi.Application
    Private _addIn As Assembly
    ' Sheets handed out in ExcelReferences; a reference's SheetId is the position here plus one.
    Private ReadOnly _sheets As New List(Of Worksheet)

    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim books As New List(Of String)
        Dim steps As New List(Of String())
        Dim addInPath As String = Nothing
        Dim stay As Boolean = False
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--addin" : i += 1 : addInPath = args(i)
                Case "--stay" : stay = True
                Case "--click", "--caller" : steps.Add({args(i), args(i + 1)}) : i += 1
                Case "--run"
                    Dim runStep As New List(Of String) From {args(i)}
                    While i + 1 < args.Length AndAlso (runStep.Count = 1 OrElse Not args(i + 1).StartsWith("--"))
                        i += 1 : runStep.Add(args(i))
                    End While
                    steps.Add(runStep.ToArray())
                Case Else : books.Add(args(i))
            End Select
            i += 1
        End While

        System.Windows.Forms.Application.EnableVisualStyles()
        AddHandler System.Windows.Forms.Application.ThreadException, Sub(s, e) Console.Error.WriteLine("Error: " & e.Exception.ToString())

        ' Excel with its workbooks, as the add-in will find it.
        _excel = New NetOffice.ExcelApi.Application()
        If books.Count = 0 Then
            _excel.Workbooks.Add()
        Else
            For Each book As String In books
                _excel.Workbooks.Open(Path.GetFullPath(book))
            Next
        End If
        ExcelDnaUtil.Application = _excel
        XlCall.SheetNameProvider = AddressOf SheetNameOf

        ' Excel's main window exists before any add-in opens.
        Dim window As New RibbonWindow(steps, stay)
        ExcelDnaUtil.WindowHandle = window.Handle

        _addIn = LoadAddIn(If(addInPath, DefaultAddInPath()))
        Dim types As Type() = _addIn.GetTypes()
        Dim openClose As IExcelAddIn = Nothing
        Dim addInType As Type = types.FirstOrDefault(Function(t) GetType(IExcelAddIn).IsAssignableFrom(t) AndAlso Not t.IsAbstract)
        If addInType IsNot Nothing Then
            openClose = CType(Activator.CreateInstance(addInType, True), IExcelAddIn)
            openClose.AutoOpen()
        End If

        Dim ribbonType As Type = types.FirstOrDefault(Function(t) GetType(ExcelRibbon).IsAssignableFrom(t) AndAlso Not t.IsAbstract)
        Dim ribbon As ExcelRibbon = If(ribbonType Is Nothing, Nothing, CType(Activator.CreateInstance(ribbonType, True), ExcelRibbon))
        window.LoadRibbon(ribbon)
        System.Windows.Forms.Application.Run(window)

        If openClose IsNot Nothing Then openClose.AutoClose()
        Return 0
    End Function

    ' The add-in's build output: next to this host's build output (BUILD_ROOT), else in its source tree.
    Private Function DefaultAddInPath() As String
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim besideHost As String = Path.GetFullPath(Path.Combine(here, "..", "..", "..", "MIBETOR", "Debug", "net48", "MIBETOR.dll"))
        If File.Exists(besideHost) Then Return besideHost
        Return Path.GetFullPath(Path.Combine(here, "..", "..", "..", "..", "..", "002_MIBETOR", "src", "bin", "Debug", "net48", "MIBETOR.dll"))
    End Function

    ' The add-in's own dependencies (other stand-ins) are found beside it.
    Private Function LoadAddIn(dllPath As String) As Assembly
        Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(dllPath))
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(s, e)
                Dim candidate As String = Path.Combine(folder, New AssemblyName(e.Name).Name & ".dll")
                Return If(File.Exists(candidate), Assembly.LoadFrom(candidate), Nothing)
            End Function
        Return Assembly.LoadFrom(dllPath)
    End Function

    ' xlSheetNm: "[Book]Sheet" of the sheet a reference points at.
    Private Function SheetNameOf(sheetId As IntPtr) As String
        Dim sheet As Worksheet = _sheets(sheetId.ToInt32() - 1)
        Return "[" & CType(sheet.Parent, Workbook).Name & "]" & sheet.Name
    End Function

    Friend Sub SetCaller(name As String)
        _excel.Caller = name
    End Sub

    ''' <summary>Calls the ExcelFunction / ExcelCommand registered under NAME as Excel would for a
    ''' formula or a sheet button: a cell address on the active sheet becomes an ExcelReference.</summary>
    Friend Sub RunRegistered(name As String, given As String())
        Dim method As MethodInfo = Nothing
        For Each t As Type In _addIn.GetExportedTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                Dim fn = m.GetCustomAttribute(Of ExcelFunctionAttribute)()
                Dim cmd = m.GetCustomAttribute(Of ExcelCommandAttribute)()
                If fn Is Nothing AndAlso cmd Is Nothing Then Continue For
                Dim registered As String = If(If(fn IsNot Nothing, fn.Name, cmd.Name), m.Name)
                If String.Equals(registered, name, StringComparison.OrdinalIgnoreCase) Then method = m
            Next
        Next
        If method Is Nothing Then
            Console.WriteLine(name & ": no such function or command")
            Return
        End If
        Dim parameters As ParameterInfo() = method.GetParameters()
        Dim values(parameters.Length - 1) As Object
        For p As Integer = 0 To parameters.Length - 1
            If p < given.Length Then
                values(p) = ToArgument(given(p))
            ElseIf parameters(p).IsOptional Then
                values(p) = parameters(p).DefaultValue
            End If
        Next
        Dim result As Object
        Try
            result = method.Invoke(Nothing, values)
        Catch ex As TargetInvocationException
            Console.WriteLine(name & ": " & ex.InnerException.ToString())
            Return
        End Try
        Console.WriteLine(name & "(" & String.Join(",", given) & ") = " & If(method.ReturnType Is GetType(Void), "(command done)", Convert.ToString(result, CultureInfo.InvariantCulture)))
    End Sub

    Private Function ToArgument(text As String) As Object
        Dim cell As Match = Regex.Match(text, "^\$?([A-Za-z]{1,3})\$?([0-9]+)$")
        If cell.Success Then
            Dim column As Integer = 0
            For Each c As Char In cell.Groups(1).Value.ToUpperInvariant()
                column = column * 26 + (AscW(c) - AscW("A"c) + 1)
            Next
            Dim row As Integer = Integer.Parse(cell.Groups(2).Value, CultureInfo.InvariantCulture)
            _sheets.Add(CType(_excel.ActiveSheet, Worksheet))
            Return New ExcelReference(row - 1, row - 1, column - 1, column - 1, New IntPtr(_sheets.Count))
        End If
        Dim number As Double
        If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
        Return text
    End Function

End Module

''' <summary>A ribbon control as the callbacks see it.</summary>
Friend Class HostControl
    Implements IRibbonControl
    Public ReadOnly Xml As XElement
    Public ReadOnly IsToggle As Boolean
    Public ReadOnly Face As CheckBox

    Public Sub New(xml As XElement)
        Me.Xml = xml
        IsToggle = xml.Name.LocalName <> "button"
        Face = New CheckBox With {.Appearance = Appearance.Button, .AutoCheck = False, .AutoSize = True,
                                  .TextImageRelation = TextImageRelation.ImageBeforeText}
    End Sub

    Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Get
            Return Attr("id")
        End Get
    End Property

    Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
        Get
            Return Attr("tag")
        End Get
    End Property

    Public Function Attr(name As String) As String
        Return CStr(Xml.Attribute(name))
    End Function
End Class

''' <summary>The ribbon: one button per button / toggleButton / checkBox of the customUI XML.</summary>
Friend Class RibbonWindow
    Inherits Form
    Implements IRibbonUI

    Private _ribbon As ExcelRibbon
    Private ReadOnly _controls As New List(Of HostControl)
    Private ReadOnly _steps As List(Of String())
    Private ReadOnly _stay As Boolean

    Private ReadOnly _panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}

    Public Sub New(steps As List(Of String()), stay As Boolean)
        _steps = steps
        _stay = stay
        Text = "Excel host - MIBETOR"
        ClientSize = New Drawing.Size(640, 240)
        ' At the top of the screen, as Excel's ribbon: a docked task pane goes below it.
        StartPosition = FormStartPosition.Manual
        Location = Screen.PrimaryScreen.WorkingArea.Location
        Controls.Add(_panel)
    End Sub

    Public Sub LoadRibbon(ribbon As ExcelRibbon)
        _ribbon = ribbon
        Dim xml As String = If(ribbon Is Nothing, Nothing, ribbon.GetCustomUI("Microsoft.Excel.Workbook"))
        If String.IsNullOrEmpty(xml) Then
            Console.WriteLine("The add-in gives no ribbon.")
            Return
        End If
        Dim root As XElement = XElement.Parse(xml)
        For Each element As XElement In root.Descendants()
            If {"button", "toggleButton", "checkBox"}.Contains(element.Name.LocalName) Then
                Dim control As New HostControl(element)
                AddHandler control.Face.Click, Sub() Press(control)
                _controls.Add(control)
                _panel.Controls.Add(control.Face)
            End If
        Next
        ' As Excel does when the ribbon loads.
        Callback(CStr(root.Attribute("onLoad")), Me)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        InvalidateAll()
        BeginInvoke(New Action(Sub() RunStep(0)))
    End Sub

    Private Sub RunStep(index As Integer)
        If index >= _steps.Count Then
            If _steps.Count > 0 AndAlso Not _stay Then Close()
            Return
        End If
        Dim current As String() = _steps(index)
        Select Case current(0)
            Case "--click"
                Dim control As HostControl = _controls.FirstOrDefault(Function(c) c.Id = current(1))
                If control Is Nothing Then
                    Console.WriteLine("click " & current(1) & ": no such control")
                ElseIf Not control.Face.Enabled Then
                    Console.WriteLine("click " & current(1) & ": disabled")
                Else
                    Console.WriteLine("click " & current(1))
                    Press(control)
                End If
            Case "--caller" : Program.SetCaller(current(1))
            Case "--run" : Program.RunRegistered(current(1), current.Skip(2).ToArray())
        End Select
        BeginInvoke(New Action(Sub() RunStep(index + 1)))
    End Sub

    Private Sub Press(control As HostControl)
        If control.IsToggle Then
            Dim pressed As Boolean = Not control.Face.Checked
            Callback(control.Attr("onAction"), control, pressed)
            control.Face.Checked = pressed
        Else
            Callback(control.Attr("onAction"), control)
        End If
    End Sub

    ' Reads the control's state through the callbacks its XML names (Excel asks again after Invalidate).
    Private Sub ReadState(control As HostControl)
        Dim face As CheckBox = control.Face
        Dim label As String = If(control.Attr("getLabel") Is Nothing, control.Attr("label"), CStr(Callback(control.Attr("getLabel"), control)))
        face.Text = If(label, control.Id)
        face.Enabled = If(control.Attr("getEnabled") Is Nothing, control.Attr("enabled") <> "false", CBool(Callback(control.Attr("getEnabled"), control)))
        face.Visible = If(control.Attr("getVisible") Is Nothing, control.Attr("visible") <> "false", CBool(Callback(control.Attr("getVisible"), control)))
        If control.IsToggle AndAlso control.Attr("getPressed") IsNot Nothing Then face.Checked = CBool(Callback(control.Attr("getPressed"), control))
        If control.Attr("getImage") IsNot Nothing Then face.Image = TryCast(Callback(control.Attr("getImage"), control), Drawing.Image)
    End Sub

    ' A callback is a public method of the ribbon object with that name; its errors are reported, not thrown.
    Private Function Callback(name As String, ParamArray args As Object()) As Object
        If String.IsNullOrEmpty(name) OrElse _ribbon Is Nothing Then Return Nothing
        Dim method As MethodInfo = _ribbon.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance).
            FirstOrDefault(Function(m) String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = args.Length)
        If method Is Nothing Then
            Console.WriteLine("callback " & name & ": not found on " & _ribbon.GetType().FullName)
            Return Nothing
        End If
        Try
            Return method.Invoke(_ribbon, args)
        Catch ex As TargetInvocationException
            Console.WriteLine("callback " & name & ": " & ex.InnerException.ToString())
            Return Nothing
        End Try
    End Function

    Private Sub InvalidateAll() Implements IRibbonUI.Invalidate
        For Each control As HostControl In _controls
            InvalidateControl(control.Id)
        Next
    End Sub

    ' Excel reads the control again later, not inside the call that invalidated it.
    Public Sub InvalidateControl(ControlID As String) Implements IRibbonUI.InvalidateControl
        Dim control As HostControl = _controls.FirstOrDefault(Function(c) c.Id = ControlID)
        If control IsNot Nothing AndAlso IsHandleCreated Then BeginInvoke(New Action(Sub() ReadState(control)))
    End Sub
End Class
