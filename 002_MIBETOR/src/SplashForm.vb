''' <summary>
''' Slides a splash logo in from the left over the Excel window, then closes itself. Load places the
''' form over the Excel-DNA host window and starts both timers; MoveTimer shifts the logo each tick.
''' CloseTimer's first tick stops the motion and pins the logo, and its second tick, 1500 ms later,
''' closes the form.
''' </summary>
Friend Class SplashForm

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.Opaque, False)
        Me.BackColor = Color.Red
        ' Using red as both background and transparency key makes the background, and any exactly
        ' red pixel, see-through.
        Me.TransparencyKey = Color.Red
    End Sub

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            ' Returning True lets the splash appear without taking focus from the host.
            Return True
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> Private Sub SplashForm_Load(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs) _
            Handles MyBase.Load

        ' Starts the logo fully off the left edge.
        Me.LogoBox.Left = -1 * Me.LogoBox.Width

        ' Centra al formulario con respecto del TrendView
        Dim nFormWidth As Integer
        Dim nFormHeight As Integer
        Dim Left As Integer
        Dim Top As Integer

        Me.CloseTimer.Enabled = True
        Me.MoveTimer.Enabled = True
        Dim hConsole As IntPtr = ExcelDna.Integration.ExcelDnaUtil.WindowHandle
        Dim hWnd As New IntPtr
        hWnd = Me.Handle

        Dim mrcRect As WindowNative.NativeRect

        ' Own size is read before mrcRect is reused for the host's window.
        WindowNative.GetWindowRect(hWnd.ToInt32, mrcRect)
        nFormWidth = mrcRect.Right - mrcRect.Left
        nFormHeight = mrcRect.Bottom - mrcRect.Top

        WindowNative.GetWindowRect(hConsole, mrcRect)

        ' Spare width divided by about 1.367 puts the form right of centre; 1000 px spare gives an
        ' offset of about 731.
        Left = (mrcRect.Left +
                (mrcRect.Right - mrcRect.Left - nFormWidth) / 1.367489186)

        ' With 378 px spare height, the top sits 100 px below the host's top.
        Top = (mrcRect.Top +
               (mrcRect.Bottom - mrcRect.Top - nFormHeight) / 3.78)

        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(Left, Top)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub frmOpacityForm1_Closed(
                    ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detiene el Timer
        Me.MoveTimer.Enabled = False
        Me.CloseTimer.Enabled = False
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub MoveTimer_Tick(
            sender As Object, e As EventArgs) _
                Handles MoveTimer.Tick
        ' Mueve el Imagen

        Me.LogoBox.Left += Me.MoveTimer.Interval / Me.CloseTimer.Interval * Me.LogoBox.Width

    End Sub

    <System.Diagnostics.DebuggerStepThrough(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Private Sub CloseTimer_Tick(
            ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseTimer.Tick
        ' Cierra el Formulario

        If (Me.MoveTimer.Enabled) Then
            Me.MoveTimer.Enabled = False
            Me.CloseTimer.Interval = 1500
            Me.LogoBox.Left = 0
        Else
            Me.Close()
        End If

    End Sub

End Class
