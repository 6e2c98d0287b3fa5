' Stand-in for NetOffice.OfficeApi (and OfficeApi.Native): the Office text model used on Excel
' shapes (TextRange2, Font2, ParagraphFormat2), CommandBarButton, and the ribbon types
' (IRibbonControl and IRibbonUI are implemented by the ribbon host).
Imports NetOffice.ExcelApi
Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.OfficeApi

    ''' <summary>A run of a shape's text (all of it unless start/length are given).</summary>
    Public Class TextRange2
        Inherits COMObject

        Private ReadOnly _text As TextState
        Private ReadOnly _start As Object
        Private ReadOnly _length As Object

        Friend Sub New(parentObject As ICOMObject, text As TextState, start As Object, length As Object)
            MyBase.New(parentObject)
            _text = text
            _start = start
            _length = length
        End Sub

        Private ReadOnly Property Run As Characters
            Get
                Return New Characters(Me, _text, _start, _length)
            End Get
        End Property

        Public Property Text As String
            Get
                Return Run.Text
            End Get
            Set(value As String)
                Run.Text = value
            End Set
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return Run.Text.Length
            End Get
        End Property

        Public ReadOnly Property Characters(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                ' An explicit start replaces this run's start instead of counting from it, unlike
                ' Office, where Characters is relative to the range it is called on.
                Dim s As Object = If(start < 0, _start, CObj(start))
                Dim l As Object = If(length < 0, _length, CObj(length))
                Return New TextRange2(Me, _text, s, l)
            End Get
        End Property

        Public ReadOnly Property Font As Font2
            Get
                ' Every run shares the one font of the whole text, so a change made through a
                ' sub-run's Font applies to all of the text, unlike Office, which formats only
                ' that run.
                Return New Font2(Me, _text.Font)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat2
            Get
                Return New ParagraphFormat2(Me, _text)
            End Get
        End Property
    End Class

    Public Class Font2
        Inherits COMObject

        Private ReadOnly _font As FontState

        Friend Sub New(parentObject As ICOMObject, font As FontState)
            MyBase.New(parentObject)
            _font = font
        End Sub

        Public Property Name As String
            Get
                Return _font.Name
            End Get
            Set(value As String)
                _font.Name = value
            End Set
        End Property

        Public Property Size As Single
            Get
                Return CSng(_font.Size)
            End Get
            Set(value As Single)
                _font.Size = value
            End Set
        End Property

        Public Property Bold As MsoTriState
            Get
                Return If(_font.Bold, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                _font.Bold = value <> MsoTriState.msoFalse
            End Set
        End Property
    End Class

    Public Class ParagraphFormat2
        Inherits COMObject

        Private ReadOnly _text As TextState

        Friend Sub New(parentObject As ICOMObject, text As TextState)
            MyBase.New(parentObject)
            _text = text
        End Sub

        Public Property Alignment As MsoParagraphAlignment
            Get
                Return _text.ParagraphAlignment
            End Get
            Set(value As MsoParagraphAlignment)
                _text.ParagraphAlignment = value
            End Set
        End Property
    End Class

    Public Delegate Sub CommandBarButton_ClickEventHandler(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

    ''' <summary>A command bar button: Execute runs its click (a toggle button flips its State).</summary>
    Public Class CommandBarButton
        Inherits COMObject

        Public Sub New(parentObject As ICOMObject, comProxy As Object)
            ' The COM proxy argument is ignored, so the button starts from the default property
            ' values below.
            MyBase.New(parentObject)
        End Sub

        Public Event ClickEvent As CommandBarButton_ClickEventHandler

        Public Property Enabled As Boolean = True
        Public Property State As MsoButtonState = MsoButtonState.msoButtonUp
        Public Property Caption As String = ""
        Public Property Tag As String = ""
        Public Property OnAction As String = ""
        Public Property Visible As Boolean = True

        Public Sub Execute()
            State = If(State = MsoButtonState.msoButtonDown, MsoButtonState.msoButtonUp, MsoButtonState.msoButtonDown)
            Dim cancel As Boolean = False
            RaiseEvent ClickEvent(Me, cancel)
        End Sub
    End Class

    ''' <summary>A ribbon control as the callbacks get it; the ribbon host implements it (Id, Tag).</summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

End Namespace

Namespace NetOffice.OfficeApi.Native
    ''' <summary>The ribbon handed to onLoad; the ribbon host implements it.</summary>
    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
    End Interface
End Namespace
