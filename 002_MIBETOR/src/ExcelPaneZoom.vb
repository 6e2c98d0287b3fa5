' Implements a small Windows Forms pane that keeps colors and images passed in at construction,
' recolors its icon on mouse hover and raises Refreshed on request. It also converts Excel range
' geometry into pixel offsets. CalcRangeOffset multiplies each visible row height and column width
' by the DPI factors held in wResize and hResize and by a caller-supplied zoom factor. Those
' fields start at 0, so they must be filled first, for example by passing them to CalcScale;
' otherwise every offset comes out as 0. WindowBounds works out the window rectangle once and
' caches it.
Imports NetOffice.ExcelApi

Partial Class ExcelPaneZoom

#Region " Vars, Consts "

    ''' <summary>
    ''' DPI scale factors read by CalcRangeOffset. They stay 0 until they are assigned.
    ''' </summary>
    Private wResize As Single
    Private hResize As Single
    Private lastFormSize As Integer = 0
    Private iLastFormWidth As Integer = 0
    Public ZoomStep As Decimal = 2.01D
    Public MinZoom As Decimal = 3.0D
    Public MaxZoom As Decimal = 8D
    Public Event Refreshed As RefreshHandler
    Public Event Notified As NotifyHandler
    ''' <summary>
    ''' Cache for WindowBounds. An empty rectangle marks it as not yet worked out.
    ''' </summary>
    Private _iResolvedConsfirmRectangle As Rectangle
    Private _rngConfirm As Range
    Private _bConsiderSecondScreen As Boolean
    Private _strConChar As String
    Private _iConCol As Integer
    Private _clrComplete As Color
    Private _clrIntermediateProgress As Color
    Private _clrErrorOccured As Color
    Private _imgComplete As Image
    Private _imgErrorOccured As Image
    Private _imgIntermediateProgress As Image
    Private _isDisposed As Boolean

#End Region

    Public Delegate Sub RefreshHandler()
    Public Delegate Sub NotifyHandler()

    Public ReadOnly Property WindowBounds As Rectangle
        Get
            ' The rectangle is computed once only. Later reads return the stored value even if the
            ' window has moved or been resized since.
            If _iResolvedConsfirmRectangle = Nothing Then
                Dim hWnd As IntPtr = GetWindowHandle()
                Dim windowRect As WindowNative.NativeRect
                Dim paneOrigin As WindowNative.PaneRect
                WindowNative.GetWindowRect(hWnd, windowRect)
                paneOrigin.Left = windowRect.Left
                paneOrigin.Top = windowRect.Top
                ' Turns the window's top-left corner from screen coordinates into coordinates
                ' relative to its own client area. Width and height still come from the screen
                ' rectangle.
                WindowNative.ScreenToClient(hWnd, paneOrigin)
                _iResolvedConsfirmRectangle = New Rectangle(paneOrigin.Left,
                                                            paneOrigin.Top,
                                                            windowRect.Right - windowRect.Left,
                                                            windowRect.Bottom - windowRect.Top)
            End If

            Return _iResolvedConsfirmRectangle
        End Get
    End Property

    Public Property TargetRange As Range
        Get
            Return _rngConfirm
        End Get
        Set(value As Range)
            _rngConfirm = value
        End Set
    End Property

    Public ReadOnly Property Caption As String
        Get
            Return _strConChar
        End Get
    End Property

    Public ReadOnly Property Level As Integer
        Get
            Return _iConCol
        End Get
    End Property

    Private Sub CalcScale(ByRef _wResize As Single, ByRef _hResize As Single)
        Dim tempGraphics As System.Drawing.Graphics

        'Get the device context for the screen.
        tempGraphics = Me.CreateGraphics()

        'Get the horizontal and vertical screen resoution and use it to calculate the scale.
        _wResize = tempGraphics.DpiX / 96
        _hResize = tempGraphics.DpiY / 96

        'Free the device context.
        tempGraphics.Dispose()
    End Sub

    Friend ReadOnly Property IsVisible As Boolean
        Get
            Return Visible
        End Get
    End Property

    Public Sub New(bConsiderSecondScreen As Boolean,
                   clrComplete As Color,
                   clrIntermediateProgress As Color,
                   clrErrorOccured As Color,
                   imgComplete As Image,
                   imgErrorOccured As Image,
                   imgIntermediateProgress As Image)
        InitializeComponent()

        _bConsiderSecondScreen = bConsiderSecondScreen
        _clrComplete = clrComplete
        _clrIntermediateProgress = clrIntermediateProgress
        _clrErrorOccured = clrErrorOccured

        _imgComplete = imgComplete
        _imgErrorOccured = imgErrorOccured
        _imgIntermediateProgress = imgIntermediateProgress

        ' Clicks on the pane surface and on the icon both go to the same handler.
        AddHandler Me.Click, AddressOf OnMyControlClick
        AddHandler ImgIcon.Click, AddressOf OnMyControlClick
    End Sub

    Public Sub NotifyRefreshed()
        RaiseEvent Refreshed()
    End Sub

    ''' <summary>
    ''' Hovering swaps the icon background between the error color and the intermediate-progress
    ''' color.
    ''' </summary>
    Private Sub OnMyControlEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter
        ImgIcon.BackColor = _clrErrorOccured
    End Sub

    Private Sub OnMyControlLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
        ImgIcon.BackColor = _clrIntermediateProgress
    End Sub

    ''' <summary>
    ''' Sums the visible rows and columns from the top-left of _sccRel up to the cell just before
    ''' _cntRel. When _cntRel is Nothing, it sums across the whole of _sccRel instead. The results
    ''' come back as pixel offsets in ilLeft and ilTopq.
    ''' </summary>
    Private Sub CalcRangeOffset(_sccRel As Range,
                                _cntRel As Range,
                                ByVal _scl As Single,
                                ByRef ilLeft As Integer,
                                ByRef ilTopq As Integer)
        Dim _icel As Integer
        Dim _iStart As Integer
        Dim _iEnd As Integer
        Dim _rng As Range
        Dim _cel As Range
        Dim _cel2 As Range

        ' The outputs are ByRef, so they are reset here before being accumulated.
        ilLeft = 0
        ilTopq = 0

        _rng = _sccRel
        _iStart = _rng.Row
        ' If _cntRel starts at or above the first row of _sccRel, the end falls below the start.
        ' The loop then adds nothing and the offset stays 0.
        If _cntRel IsNot Nothing Then
            _iEnd = _cntRel.Row - 1
        Else
            _iEnd = _iStart + _rng.Rows.Count - 1
        End If

        For _icel = _iStart To _iEnd
            ' Rows is indexed from 1 relative to _rng, which is why the start row is subtracted.
            _cel = _rng.Rows(_icel - _iStart + 1)
            If Not _cel.EntireRow.Hidden Then
                ' Hidden rows are skipped, and each row is rounded before it is added. For
                ' example, three rows of height 15 with hResize 1.25 and _scl 1 give 19+19+19 = 57
                ' rather than a rounded 56.25.
                ilTopq = ilTopq + Math.Round(_cel.Height * hResize * _scl, 0)
            End If
            _cel = Nothing
        Next

        ' Repeats the same summation for columns, this time using widths and wResize.
        _iStart = _rng.Column
        If _cntRel IsNot Nothing Then
            _iEnd = _cntRel.Column - 1
        Else
            _iEnd = _iStart + _rng.Columns.Count - 1
        End If

        For _icel = _iStart To _iEnd
            _cel2 = _rng.Columns(_icel - _iStart + 1)
            If Not _cel2.EntireColumn.Hidden Then
                ilLeft = ilLeft + Math.Round(_cel2.Width * wResize * _scl, 0)
            End If
            _cel2 = Nothing
        Next

        _rng = Nothing
    End Sub

End Class
