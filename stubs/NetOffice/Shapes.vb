' Stand-in for NetOffice.ExcelApi's drawing objects: Shapes/Shape/GroupShapes, their text (TextFrame,
' TextFrame2, Characters, TextBox, Font), formatting (FillFormat, LineFormat, ColorFormat), form
' controls (ControlFormat), ActiveX controls (OLEObjects, OLEObject, OLEFormat), Pictures and
' Hyperlinks. A shape lives on its sheet at Left/Top (points); TopLeftCell is found from that position.
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.ExcelApi

    ''' <summary>Font settings shared by the wrappers that show them (Font, Font2).</summary>
    Friend Class FontState
        Public Name As String = "Calibri"
        Public Size As Double = 11
        Public Bold As Boolean
        Public Italic As Boolean
        Public Color As Integer
    End Class

    ''' <summary>Text of a shape or control and how it is laid out.</summary>
    Friend Class TextState
        Public Text As String = ""
        Public ReadOnly Font As New FontState()
        Public HorizontalAlignment As Object = XlHAlign.xlHAlignLeft
        Public VerticalAlignment As Object = XlVAlign.xlVAlignTop
        Public VerticalAnchor As MsoVerticalAnchor = MsoVerticalAnchor.msoAnchorTop
        Public ParagraphAlignment As MsoParagraphAlignment = MsoParagraphAlignment.msoAlignLeft
        Public Orientation As MsoTextOrientation = MsoTextOrientation.msoTextOrientationHorizontal

        Public Function Clone() As TextState
            Dim c As New TextState()
            c.Text = Text
            c.Font.Name = Font.Name : c.Font.Size = Font.Size : c.Font.Bold = Font.Bold
            c.Font.Italic = Font.Italic : c.Font.Color = Font.Color
            c.HorizontalAlignment = HorizontalAlignment : c.VerticalAlignment = VerticalAlignment
            c.VerticalAnchor = VerticalAnchor : c.ParagraphAlignment = ParagraphAlignment : c.Orientation = Orientation
            Return c
        End Function
    End Class

    ''' <summary>An ActiveX (MSForms) control as OLEObject.Object shows it.</summary>
    Friend Class OLEControl
        Friend ReadOnly TextState As New TextState()
        Public Property Value As Object
        Public Property Picture As Object
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property BackColor As Integer = &HFFFFFF
        Public Property ForeColor As Integer
        Public Property AutoSize As Boolean

        Public Property Caption As String
            Get
                Return TextState.Text
            End Get
            Set(value As String)
                TextState.Text = value
            End Set
        End Property

        Public Property Text As String
            Get
                If Value IsNot Nothing Then Return CStr(Value)
                Return TextState.Text
            End Get
            Set(value As String)
                Me.Value = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Nothing, TextState.Font)
            End Get
        End Property

        Public Function Clone() As OLEControl
            Dim c As New OLEControl()
            Dim t As TextState = TextState.Clone()
            c.TextState.Text = t.Text
            c.TextState.Font.Name = t.Font.Name : c.TextState.Font.Size = t.Font.Size
            c.Value = Value : c.Picture = Picture : c.Enabled = Enabled : c.Visible = Visible
            c.BackColor = BackColor : c.ForeColor = ForeColor : c.AutoSize = AutoSize
            Return c
        End Function
    End Class

    ''' <summary>A drawing object on a sheet: picture, text box/label, auto shape, form control, ActiveX control or group.</summary>
    Public Class Shape
        Inherits COMObject

        Friend Sheet As Worksheet
        Friend Group As Shape
        Friend ReadOnly Children As New List(Of Shape)
        Friend ShapeType As MsoShapeType
        Friend AutoType As MsoAutoShapeType = MsoAutoShapeType.msoShapeRectangle
        Friend HyperlinkItem As Hyperlink
        Friend TextState As New TextState()
        Friend FormControl As XlFormControl?
        Friend LinkedCellText As String = ""
        Friend ControlValue As Object
        Friend ProgId As String
        Friend Control As OLEControl
        Friend PictureFile As String
        Private _name As String
        Private _fill As FillFormat
        Private _line As LineFormat

        Friend Sub New(sheet As Worksheet, name As String, type As MsoShapeType, left As Single, top As Single, width As Single, height As Single)
            MyBase.New(sheet)
            Me.Sheet = sheet
            _name = name
            ShapeType = type
            Me.Left = left
            Me.Top = top
            Me.Width = width
            Me.Height = height
            _fill = New FillFormat(Me)
            _line = New LineFormat(Me)
            sheet.Workbook.State.ShapeCount += 1
            ID = sheet.Workbook.State.ShapeCount
        End Sub

        ''' <summary>A copy on the given sheet (text, format, control data and link included).</summary>
        Friend Function CloneTo(target As Worksheet, newName As String) As Shape
            Dim c As New Shape(target, newName, ShapeType, Left, Top, Width, Height)
            c.AutoType = AutoType
            c.TextState = TextState.Clone()
            c.FormControl = FormControl
            c.LinkedCellText = LinkedCellText
            c.ControlValue = ControlValue
            c.ProgId = ProgId
            If Control IsNot Nothing Then c.Control = Control.Clone()
            c.PictureFile = PictureFile
            c.OnAction = OnAction
            c.ShapeStyle = ShapeStyle
            c.Visible = Visible
            c.Placement = Placement
            c._fill.CopyFrom(_fill)
            c._line.CopyFrom(_line)
            For Each child As Shape In Children
                Dim cc As Shape = child.CloneTo(target, child.Name)
                cc.Group = c
                c.Children.Add(cc)
            Next
            If HyperlinkItem IsNot Nothing Then
                c.HyperlinkItem = HyperlinkItem.CloneTo(target, c)
                target.HyperlinkList.Add(c.HyperlinkItem)
            End If
            Return c
        End Function

        Public ReadOnly Property Parent As Object
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Application
            End Get
        End Property

        Public ReadOnly Property ID As Integer

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
                Sheet.Workbook.MarkChanged()
            End Set
        End Property

        Public ReadOnly Property Type As MsoShapeType
            Get
                Return ShapeType
            End Get
        End Property

        Public Property AutoShapeType As MsoAutoShapeType
            Get
                Return AutoType
            End Get
            Set(value As MsoAutoShapeType)
                AutoType = value
            End Set
        End Property

        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public Property Placement As Object = 2
        Public Property ShapeStyle As MsoShapeStyleIndex = MsoShapeStyleIndex.msoShapeStyleNotAPreset
        Public Property AlternativeText As String = ""

        ''' <summary>The macro run on click ("" for none).</summary>
        Public Property OnAction As String = ""

        ''' <summary>The cell under the shape's top-left corner.</summary>
        Public ReadOnly Property TopLeftCell As Range
            Get
                Dim r As Integer = Sheet.RowAt(Top), c As Integer = Sheet.ColumnAt(Left)
                Return Sheet.MakeRange(New CellArea(r, c, r, c))
            End Get
        End Property

        Public ReadOnly Property BottomRightCell As Range
            Get
                Dim r As Integer = Sheet.RowAt(Top + Height), c As Integer = Sheet.ColumnAt(Left + Width)
                Return Sheet.MakeRange(New CellArea(r, c, r, c))
            End Get
        End Property

        ''' <summary>The shape's hyperlink; a shape without one fails as in Excel.</summary>
        Public ReadOnly Property Hyperlink As Hyperlink
            Get
                If HyperlinkItem Is Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return HyperlinkItem
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return _fill
            End Get
        End Property

        Public ReadOnly Property Line As LineFormat
            Get
                Return _line
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(Me)
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return New TextFrame2(Me)
            End Get
        End Property

        ''' <summary>The drawing object behind the shape (a TextBox for text boxes and labels, an OLEObject for ActiveX controls).</summary>
        Public ReadOnly Property DrawingObject As Object
            Get
                If ShapeType = MsoShapeType.msoOLEControlObject Then Return New OLEObject(Me)
                If ShapeType = MsoShapeType.msoPicture Then Return New Picture(Me)
                Return New TextBox(Me)
            End Get
        End Property

        ''' <summary>For ActiveX controls, text boxes and labels; other shapes fail as in Excel.</summary>
        Public ReadOnly Property OLEFormat As OLEFormat
            Get
                If ShapeType = MsoShapeType.msoOLEControlObject OrElse ShapeType = MsoShapeType.msoTextBox OrElse ShapeType = MsoShapeType.msoFormControl Then
                    Return New OLEFormat(Me)
                End If
                Throw Addressing.ExcelError("Application-defined or object-defined error")
            End Get
        End Property

        ''' <summary>The shapes of a group; other shapes fail as in Excel.</summary>
        Public ReadOnly Property GroupItems As GroupShapes
            Get
                If ShapeType <> MsoShapeType.msoGroup Then Throw Addressing.ExcelError("This member can only be accessed for a group.")
                Return New GroupShapes(Me)
            End Get
        End Property

        Public ReadOnly Property ParentGroup As Shape
            Get
                If Group Is Nothing Then Throw Addressing.ExcelError("This member can only be accessed for a group.")
                Return Group
            End Get
        End Property

        ''' <summary>The kind of form control; other shapes fail as in Excel.</summary>
        Public ReadOnly Property FormControlType As XlFormControl
            Get
                If Not FormControl.HasValue Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return FormControl.Value
            End Get
        End Property

        Public ReadOnly Property ControlFormat As ControlFormat
            Get
                If Not FormControl.HasValue Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return New ControlFormat(Me)
            End Get
        End Property

        ''' <summary>A copy next to the shape, with a new name, on the same sheet.</summary>
        Public Function Duplicate() As Shape
            Dim owner As List(Of Shape) = If(Group Is Nothing, Sheet.ShapeList, Group.Children)
            ' The copy keeps the original's Left and Top in this stub, whereas Excel places a
            ' duplicate slightly offset from the shape it copies.
            Dim copy As Shape = CloneTo(Sheet, Shapes.AutoName(Sheet, Me))
            copy.Group = Group
            owner.Add(copy)
            Sheet.Workbook.MarkChanged()
            Return copy
        End Function

        ''' <summary>Removes the shape (and its hyperlink) from the sheet.</summary>
        Public Sub Delete()
            If Group Is Nothing Then Sheet.ShapeList.Remove(Me) Else Group.Children.Remove(Me)
            If HyperlinkItem IsNot Nothing Then Sheet.HyperlinkList.Remove(HyperlinkItem)
            Sheet.Workbook.MarkChanged()
        End Sub

        ''' <summary>
        ''' The body is empty, so nothing is selected in this stub, unlike Excel, where Select makes
        ''' the shape the selection and the optional argument decides whether it replaces the
        ''' current selection.
        ''' </summary>
        Public Sub [Select](Optional replace As Object = Nothing)
        End Sub
    End Class

    ''' <summary>The shapes of a sheet.</summary>
    Public Class Shapes
        Inherits COMObject
        Implements IEnumerable(Of Shape)

        Private ReadOnly _sheet As Worksheet

        Friend Sub New(parentObject As ICOMObject, sheet As Worksheet)
            MyBase.New(parentObject)
            _sheet = sheet
        End Sub

        Public Overrides ReadOnly Property UnderlyingObject As Object
            Get
                Return _sheet.ShapeList
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.ShapeList.Count
            End Get
        End Property

        ''' <summary>By 1-based position or by name (case-insensitive); a missing one fails as in Excel.</summary>
        Default Public ReadOnly Property Item(index As Object) As Shape
            Get
                Return FindShape(_sheet.ShapeList, index)
            End Get
        End Property

        Friend Shared Function FindShape(list As List(Of Shape), index As Object) As Shape
            If TypeOf index Is String Then
                For Each s As Shape In list
                    If String.Equals(s.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return s
                Next
                Throw Addressing.ExcelError("The item with the specified name wasn't found.")
            End If
            Dim i As Integer = CInt(index)
            If i < 1 OrElse i > list.Count Then Throw Addressing.ExcelError("The index into the specified collection is out of bounds.")
            Return list(i - 1)
        End Function

        ''' <summary>"Kind N" with a number not yet used on the sheet, as Excel names new shapes.</summary>
        Friend Shared Function AutoName(sheet As Worksheet, model As Shape) As String
            Dim kind As String = System.Text.RegularExpressions.Regex.Replace(model.Name, " ?[0-9]+$", "")
            If kind = "" Then kind = "Shape"
            Return NewName(sheet, kind)
        End Function

        Friend Shared Function NewName(sheet As Worksheet, kind As String) As String
            Dim n As Integer = sheet.Workbook.State.ShapeCount + 1
            Return kind & " " & n
        End Function

        Private Function AddShapeOf(kind As String, type As MsoShapeType, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s As New Shape(_sheet, NewName(_sheet, kind), type, left, top, width, height)
            _sheet.ShapeList.Add(s)
            _sheet.Workbook.MarkChanged()
            Return s
        End Function

        ''' <summary>Embeds (or links) a picture file; -1 for width/height keeps the picture's own size.</summary>
        Public Function AddPicture(filename As String, linkToFile As MsoTriState, saveWithDocument As MsoTriState,
                                   left As Single, top As Single, Optional width As Single = -1, Optional height As Single = -1) As Shape
            If Not System.IO.File.Exists(filename) Then Throw Addressing.ExcelError("The specified file wasn't found.")
            If width < 0 OrElse height < 0 Then
                Dim size As System.Drawing.SizeF = OutputFiles.PictureSize(filename)
                If width < 0 Then width = size.Width
                If height < 0 Then height = size.Height
            End If
            Dim s As Shape = AddShapeOf("Picture", MsoShapeType.msoPicture, left, top, width, height)
            s.PictureFile = System.IO.Path.GetFullPath(filename)
            Return s
        End Function

        Public Function AddLabel(orientation As MsoTextOrientation, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s As Shape = AddShapeOf("TextBox", MsoShapeType.msoTextBox, left, top, width, height)
            s.TextState.Orientation = orientation
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoFalse
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Shape) Implements IEnumerable(Of Shape).GetEnumerator
            Return _sheet.ShapeList.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The shapes of a group.</summary>
    Public Class GroupShapes
        Inherits COMObject
        Implements IEnumerable(Of Shape)

        Private ReadOnly _group As Shape

        Friend Sub New(group As Shape)
            MyBase.New(group)
            _group = group
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _group.Children.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Shape
            Get
                Return Shapes.FindShape(_group.Children, index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Shape) Implements IEnumerable(Of Shape).GetEnumerator
            Return _group.Children.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The text of a shape (old text model).</summary>
    Public Class TextFrame
        Inherits COMObject

        Private ReadOnly _shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            _shape = shape
        End Sub

        Public Function Characters(Optional start As Object = Nothing, Optional length As Object = Nothing) As Characters
            Return New Characters(Me, _shape.TextState, start, length)
        End Function

        Public Property HorizontalAlignment As XlHAlign
            Get
                Return CType(CInt(_shape.TextState.HorizontalAlignment), XlHAlign)
            End Get
            Set(value As XlHAlign)
                _shape.TextState.HorizontalAlignment = value
            End Set
        End Property

        Public Property VerticalAlignment As XlVAlign
            Get
                Return CType(CInt(_shape.TextState.VerticalAlignment), XlVAlign)
            End Get
            Set(value As XlVAlign)
                _shape.TextState.VerticalAlignment = value
            End Set
        End Property

        Public Property Orientation As MsoTextOrientation
            Get
                Return _shape.TextState.Orientation
            End Get
            Set(value As MsoTextOrientation)
                _shape.TextState.Orientation = value
            End Set
        End Property

        ''' <summary>
        ''' A plain stored flag in this stub: setting it never resizes the shape, whereas in Excel
        ''' turning AutoSize on resizes the shape to fit its text.
        ''' </summary>
        Public Property AutoSize As Boolean
    End Class

    ''' <summary>The text of a shape (Office 2007 text model).</summary>
    Public Class TextFrame2
        Inherits COMObject

        Private ReadOnly _shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            _shape = shape
        End Sub

        Public ReadOnly Property TextRange As NetOffice.OfficeApi.TextRange2
            Get
                Return New NetOffice.OfficeApi.TextRange2(Me, _shape.TextState, Nothing, Nothing)
            End Get
        End Property

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(_shape.TextState.Text <> "", MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public Property VerticalAnchor As MsoVerticalAnchor
            Get
                Return _shape.TextState.VerticalAnchor
            End Get
            Set(value As MsoVerticalAnchor)
                _shape.TextState.VerticalAnchor = value
            End Set
        End Property

        Public Property Orientation As MsoTextOrientation
            Get
                Return _shape.TextState.Orientation
            End Get
            Set(value As MsoTextOrientation)
                _shape.TextState.Orientation = value
            End Set
        End Property
    End Class

    ''' <summary>A run of characters of a shape's text (all of it unless start/length are given).</summary>
    Public Class Characters
        Inherits COMObject

        Private ReadOnly _text As TextState
        Private ReadOnly _start As Integer
        Private ReadOnly _length As Integer

        Friend Sub New(parentObject As ICOMObject, text As TextState, start As Object, length As Object)
            MyBase.New(parentObject)
            _text = text
            _start = If(start Is Nothing, 1, CInt(start))
            _length = If(length Is Nothing, -1, CInt(length))
        End Sub

        Public Property Text As String
            Get
                Dim all As String = _text.Text
                If _start > all.Length Then Return ""
                If _length < 0 Then Return all.Substring(_start - 1)
                Return all.Substring(_start - 1, Math.Min(_length, all.Length - _start + 1))
            End Get
            Set(value As String)
                Dim all As String = _text.Text
                Dim s As Integer = Math.Min(_start - 1, all.Length)
                Dim l As Integer = If(_length < 0, all.Length - s, Math.Min(_length, all.Length - s))
                _text.Text = all.Substring(0, s) & value & all.Substring(s + l)
            End Set
        End Property

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Text.Length
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me, _text.Font)
            End Get
        End Property
    End Class

    ''' <summary>A font (old model): values as Object, as in Excel.</summary>
    Public Class Font
        Inherits COMObject

        Private ReadOnly _font As FontState

        Friend Sub New(parentObject As ICOMObject, font As FontState)
            MyBase.New(parentObject)
            _font = font
        End Sub

        Public Property Name As Object
            Get
                Return _font.Name
            End Get
            Set(value As Object)
                _font.Name = CStr(value)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return _font.Size
            End Get
            Set(value As Object)
                _font.Size = CDbl(value)
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return _font.Bold
            End Get
            Set(value As Object)
                _font.Bold = CBool(value)
            End Set
        End Property

        Public Property Italic As Object
            Get
                Return _font.Italic
            End Get
            Set(value As Object)
                _font.Italic = CBool(value)
            End Set
        End Property

        Public Property Color As Object
            Get
                Return _font.Color
            End Get
            Set(value As Object)
                _font.Color = CInt(value)
            End Set
        End Property
    End Class

    ''' <summary>The drawing object of a text box or label shape.</summary>
    Public Class TextBox
        Inherits COMObject

        Private ReadOnly _shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            _shape = shape
        End Sub

        Public Property Name As String
            Get
                Return _shape.Name
            End Get
            Set(value As String)
                _shape.Name = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return _shape.TextState.Text
            End Get
            Set(value As String)
                _shape.TextState.Text = value
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _shape.TextState.Text
            End Get
            Set(value As String)
                _shape.TextState.Text = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me, _shape.TextState.Font)
            End Get
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return _shape.TextState.HorizontalAlignment
            End Get
            Set(value As Object)
                _shape.TextState.HorizontalAlignment = value
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return _shape.TextState.VerticalAlignment
            End Get
            Set(value As Object)
                _shape.TextState.VerticalAlignment = value
            End Set
        End Property

        Public Property Placement As Object
            Get
                Return _shape.Placement
            End Get
            Set(value As Object)
                _shape.Placement = value
            End Set
        End Property

        Public Function Characters(Optional start As Object = Nothing, Optional length As Object = Nothing) As Characters
            Return New Characters(Me, _shape.TextState, start, length)
        End Function

        Public Function Delete() As Object
            _shape.Delete()
            Return Nothing
        End Function
    End Class

    ''' <summary>Colour of a fill or line.</summary>
    Public Class ColorFormat
        Inherits COMObject

        Friend Sub New(parentObject As ICOMObject)
            MyBase.New(parentObject)
        End Sub

        Public Property RGB As Integer
        Public Property SchemeColor As Integer
        Public Property ObjectThemeColor As Integer
        Public Property TintAndShade As Single

        Friend Sub CopyFrom(other As ColorFormat)
            RGB = other.RGB : SchemeColor = other.SchemeColor
            ObjectThemeColor = other.ObjectThemeColor : TintAndShade = other.TintAndShade
        End Sub
    End Class

    Public Class FillFormat
        Inherits COMObject

        Private ReadOnly _fore As ColorFormat
        Private ReadOnly _back As ColorFormat

        Friend Sub New(parentObject As ICOMObject)
            MyBase.New(parentObject)
            _fore = New ColorFormat(Me)
            _back = New ColorFormat(Me)
            _fore.RGB = &HFFFFFF
        End Sub

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return _fore
            End Get
        End Property

        Public ReadOnly Property BackColor As ColorFormat
            Get
                Return _back
            End Get
        End Property

        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public Property Transparency As Single

        Public Sub Solid()
            ' Only Visible is set in this stub; in Excel Solid also turns the fill into a uniform
            ' solid colour fill.
            Visible = MsoTriState.msoTrue
        End Sub

        Friend Sub CopyFrom(other As FillFormat)
            _fore.CopyFrom(other._fore) : _back.CopyFrom(other._back)
            Visible = other.Visible : Transparency = other.Transparency
        End Sub
    End Class

    Public Class LineFormat
        Inherits COMObject

        Private ReadOnly _fore As ColorFormat
        Private ReadOnly _back As ColorFormat

        Friend Sub New(parentObject As ICOMObject)
            MyBase.New(parentObject)
            _fore = New ColorFormat(Me)
            _back = New ColorFormat(Me)
        End Sub

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return _fore
            End Get
        End Property

        Public ReadOnly Property BackColor As ColorFormat
            Get
                Return _back
            End Get
        End Property

        Public Property DashStyle As MsoLineDashStyle = MsoLineDashStyle.msoLineSolid
        Public Property Style As MsoLineStyle = MsoLineStyle.msoLineSingle
        Public Property Weight As Single = 0.75F
        Public Property Visible As MsoTriState = MsoTriState.msoTrue

        Friend Sub CopyFrom(other As LineFormat)
            _fore.CopyFrom(other._fore) : _back.CopyFrom(other._back)
            DashStyle = other.DashStyle : Style = other.Style : Weight = other.Weight : Visible = other.Visible
        End Sub
    End Class

    ''' <summary>Settings of a form control: the linked cell and the value (written to the linked cell).</summary>
    Public Class ControlFormat
        Inherits COMObject

        Private ReadOnly _shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            _shape = shape
        End Sub

        Public Property LinkedCell As String
            Get
                Return _shape.LinkedCellText
            End Get
            Set(value As String)
                _shape.LinkedCellText = If(value, "")
            End Set
        End Property

        ''' <summary>For a check box 1 (checked) or -4146 (unchecked); a linked cell gets TRUE/FALSE.</summary>
        Public Property Value As Integer
            Get
                Return CInt(If(_shape.ControlValue, 0))
            End Get
            Set(value As Integer)
                _shape.ControlValue = value
                If _shape.LinkedCellText <> "" Then
                    Dim cell As Range = _shape.Sheet.Range(_shape.LinkedCellText)
                    ' Option buttons are written here as TRUE or FALSE, like check boxes, whereas
                    ' Excel writes to the linked cell the number of the option button chosen in
                    ' its group.
                    If _shape.FormControl = XlFormControl.xlCheckBox OrElse _shape.FormControl = XlFormControl.xlOptionButton Then
                        cell.Value = (value = 1)
                    Else
                        cell.Value = value
                    End If
                End If
            End Set
        End Property

        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>The object inside an ActiveX control, text box or label shape.</summary>
    Public Class OLEFormat
        Inherits COMObject

        Private ReadOnly _shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            _shape = shape
        End Sub

        ''' <summary>An OLEObject for ActiveX controls, a TextBox for text boxes and labels.</summary>
        Public ReadOnly Property [Object] As Object
            Get
                Return _shape.DrawingObject
            End Get
        End Property

        Public ReadOnly Property ProgId As String
            Get
                Return If(_shape.ProgId, "")
            End Get
        End Property

        ''' <summary>
        ''' The body is empty, so nothing is activated in this stub, unlike Excel, where Activate
        ''' puts the object into its active or editing state.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    ''' <summary>An object shown through a shape (an ActiveX control, a picture): its name, place and size are the shape's.</summary>
    Public MustInherit Class ShapeView
        Inherits COMObject

        Friend ReadOnly Shape As Shape

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
            Me.Shape = shape
        End Sub

        Public Property Name As String
            Get
                Return Shape.Name
            End Get
            Set(value As String)
                Shape.Name = value
            End Set
        End Property

        Public Property Left As Double
            Get
                Return Shape.Left
            End Get
            Set(value As Double)
                Shape.Left = CSng(value)
            End Set
        End Property

        Public Property Top As Double
            Get
                Return Shape.Top
            End Get
            Set(value As Double)
                Shape.Top = CSng(value)
            End Set
        End Property

        Public Property Width As Double
            Get
                Return Shape.Width
            End Get
            Set(value As Double)
                Shape.Width = CSng(value)
            End Set
        End Property

        Public Property Height As Double
            Get
                Return Shape.Height
            End Get
            Set(value As Double)
                Shape.Height = CSng(value)
            End Set
        End Property

    End Class

    Public Class _OLEObject
        Inherits ShapeView

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
        End Sub

        Public Overrides ReadOnly Property UnderlyingObject As Object
            Get
                Return Me
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As _OLEObject = TryCast(obj, _OLEObject)
            Return other IsNot Nothing AndAlso Object.ReferenceEquals(other.Shape, Shape)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Shape.GetHashCode()
        End Function

        Public ReadOnly Property ProgId As String
            Get
                Return If(Shape.ProgId, "")
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return Shape.Visible <> MsoTriState.msoFalse
            End Get
            Set(value As Boolean)
                Shape.Visible = If(value, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Set
        End Property

        Public Property Placement As Object
            Get
                Return Shape.Placement
            End Get
            Set(value As Object)
                Shape.Placement = value
            End Set
        End Property

        Public ReadOnly Property TopLeftCell As Range
            Get
                Return Shape.TopLeftCell
            End Get
        End Property

        Public ReadOnly Property ShapeRange As Shape
            Get
                Return Shape
            End Get
        End Property

        ''' <summary>The control's own caption, text and value, reachable on the OLEObject as in Excel.</summary>
        Public Property Caption As String
            Get
                Return Shape.Control.Caption
            End Get
            Set(value As String)
                Shape.Control.Caption = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return Shape.Control.Text
            End Get
            Set(value As String)
                Shape.Control.Text = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Shape.Control.Value
            End Get
            Set(value As Object)
                Shape.Control.Value = value
            End Set
        End Property

        ''' <summary>The control itself (Caption, Value, Text, Font, Picture …).</summary>
        Public ReadOnly Property [Object] As Object
            Get
                Return Shape.Control
            End Get
        End Property

        Public Function Delete() As Object
            Shape.Delete()
            Return Nothing
        End Function
    End Class

    ''' <summary>An ActiveX control on a sheet.</summary>
    Public Class OLEObject
        Inherits _OLEObject

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
        End Sub
    End Class

    ''' <summary>The shapes of one kind on a sheet, each shown through its wrapper.</summary>
    Public MustInherit Class ShapeViews(Of T)
        Inherits COMObject
        Implements IEnumerable(Of T)

        Protected ReadOnly _sheet As Worksheet
        Private ReadOnly _kind As MsoShapeType
        Private ReadOnly _wrap As Func(Of Shape, T)

        Friend Sub New(parentObject As ICOMObject, sheet As Worksheet, kind As MsoShapeType, wrap As Func(Of Shape, T))
            MyBase.New(parentObject)
            _sheet = sheet
            _kind = kind
            _wrap = wrap
        End Sub

        Private ReadOnly Property Items As List(Of Shape)
            Get
                Return _sheet.ShapeList.Where(Function(s) s.ShapeType = _kind).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As T
            Get
                Return _wrap(Shapes.FindShape(Items, index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.Select(_wrap).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The ActiveX controls of a sheet.</summary>
    Public Class OLEObjects
        Inherits ShapeViews(Of OLEObject)

        Friend Sub New(parentObject As ICOMObject, sheet As Worksheet)
            MyBase.New(parentObject, sheet, MsoShapeType.msoOLEControlObject, Function(s) New OLEObject(s))
        End Sub
    End Class

    ''' <summary>A picture of a sheet (Pictures.Insert), shown through its shape.</summary>
    Public Class Picture
        Inherits ShapeView

        Friend Sub New(shape As Shape)
            MyBase.New(shape)
        End Sub

        Public ReadOnly Property ShapeRange As Shape
            Get
                Return Shape
            End Get
        End Property

        Public Function Delete() As Object
            Shape.Delete()
            Return Nothing
        End Function
    End Class

    ''' <summary>The pictures of a sheet.</summary>
    Public Class Pictures
        Inherits ShapeViews(Of Picture)

        Friend Sub New(parentObject As ICOMObject, sheet As Worksheet)
            MyBase.New(parentObject, sheet, MsoShapeType.msoPicture, Function(s) New Picture(s))
        End Sub

        ''' <summary>Inserts a picture file at the active cell in its own size.</summary>
        Public Function Insert(filename As String, Optional converter As Object = Nothing) As Picture
            Dim at As CellArea = _sheet.ActiveCellArea
            Dim s As Shape = _sheet.Shapes.AddPicture(filename, MsoTriState.msoFalse, MsoTriState.msoTrue,
                                                      CSng(_sheet.LeftOf(at.C1)), CSng(_sheet.TopOf(at.R1)), -1, -1)
            Return New Picture(s)
        End Function
    End Class

    ''' <summary>A hyperlink on a range or on a shape.</summary>
    Public Class Hyperlink
        Inherits COMObject

        Private ReadOnly _sheet As Worksheet
        Friend ReadOnly AnchorShape As Shape
        Friend ReadOnly AnchorArea As CellArea

        Friend Sub New(sheet As Worksheet, shape As Shape, area As CellArea)
            MyBase.New(sheet)
            _sheet = sheet
            AnchorShape = shape
            AnchorArea = area
        End Sub

        Friend Function CloneTo(target As Worksheet, shape As Shape) As Hyperlink
            Dim c As New Hyperlink(target, shape, AnchorArea)
            c.Address = Address : c.SubAddress = SubAddress : c.ScreenTip = ScreenTip
            c.TextToDisplay = TextToDisplay : c.EmailSubject = EmailSubject
            Return c
        End Function

        Public Property Address As String = ""
        Public Property SubAddress As String = ""
        Public Property ScreenTip As String = ""
        Public Property TextToDisplay As String = ""
        Public Property EmailSubject As String = ""

        Public ReadOnly Property Name As String
            Get
                Return If(Address <> "", Address, SubAddress)
            End Get
        End Property

        ''' <summary>MsoHyperlinkType: 0 on a range, 1 on a shape.</summary>
        Public ReadOnly Property Type As Integer
            Get
                Return If(AnchorShape Is Nothing, MsoHyperlinkType.msoHyperlinkRange, MsoHyperlinkType.msoHyperlinkShape)
            End Get
        End Property

        Public ReadOnly Property Shape As Shape
            Get
                If AnchorShape Is Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return AnchorShape
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                If AnchorShape IsNot Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return _sheet.MakeRange(AnchorArea)
            End Get
        End Property

        Public Sub Delete()
            _sheet.HyperlinkList.Remove(Me)
            If AnchorShape IsNot Nothing AndAlso Object.ReferenceEquals(AnchorShape.HyperlinkItem, Me) Then AnchorShape.HyperlinkItem = Nothing
            _sheet.Workbook.MarkChanged()
        End Sub
    End Class

    ''' <summary>The hyperlinks of a sheet.</summary>
    Public Class Hyperlinks
        Inherits COMObject
        Implements IEnumerable(Of Hyperlink)

        Private ReadOnly _sheet As Worksheet

        Friend Sub New(parentObject As ICOMObject, sheet As Worksheet)
            MyBase.New(parentObject)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.HyperlinkList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Hyperlink
            Get
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > _sheet.HyperlinkList.Count Then Throw Addressing.ExcelError("The index into the specified collection is out of bounds.")
                Return _sheet.HyperlinkList(i - 1)
            End Get
        End Property

        ''' <summary>Links a shape or a range (replacing the link it had) to an address and/or a place in the workbook.</summary>
        Public Function Add(anchor As Object, address As String, Optional subAddress As Object = Nothing, Optional screenTip As Object = Nothing,
                            Optional textToDisplay As Object = Nothing) As Object
            Dim link As Hyperlink
            Dim shp As Shape = TryCast(anchor, Shape)
            If shp IsNot Nothing Then
                If shp.HyperlinkItem IsNot Nothing Then shp.HyperlinkItem.Delete()
                link = New Hyperlink(_sheet, shp, Nothing)
                shp.HyperlinkItem = link
            Else
                Dim rng As Range = TryCast(anchor, Range)
                If rng Is Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Dim area As CellArea = rng.AreaList(0)
                _sheet.HyperlinkList.RemoveAll(Function(h) h.AnchorShape Is Nothing AndAlso h.AnchorArea.Intersects(area))
                link = New Hyperlink(_sheet, Nothing, area)
                If textToDisplay IsNot Nothing Then rng.Value = textToDisplay
            End If
            link.Address = If(address, "")
            link.SubAddress = If(subAddress Is Nothing, "", CStr(subAddress))
            link.ScreenTip = If(screenTip Is Nothing, "", CStr(screenTip))
            link.TextToDisplay = If(textToDisplay Is Nothing, "", CStr(textToDisplay))
            _sheet.HyperlinkList.Add(link)
            _sheet.Workbook.MarkChanged()
            Return link
        End Function

        Public Sub Delete()
            For Each link As Hyperlink In _sheet.HyperlinkList.ToList()
                link.Delete()
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Hyperlink) Implements IEnumerable(Of Hyperlink).GetEnumerator
            Return _sheet.HyperlinkList.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
