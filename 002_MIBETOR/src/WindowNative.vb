''' <summary>
''' The window calls that the status window, the splash and the zoom tag make, done on the
''' program's own WinForms windows: a handle that is not one of them has no rectangle here.
''' </summary>
Friend Module WindowNative

    Friend Structure NativeRect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' A point: Left is x and Top is y.
    ''' </summary>
    Friend Structure PaneRect
        Public Left As Integer
        Public Top As Integer
    End Structure

    Friend Const SW_SHOWNA As Integer = 8

    ''' <summary>
    ''' Sets a window long. WinForms windows here have no native extended style (no-activate is
    ''' what ShowWindow does), so nothing is kept and the previous value is 0.
    ''' </summary>
    Friend Function SetWindowLong(hWnd As IntPtr, index As Integer, value As Integer) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Shows a window; SW_SHOWNA shows it without taking the focus.
    ''' </summary>
    Friend Function ShowWindow(hWnd As IntPtr, command As Integer) As Boolean
        Dim window As Control = Control.FromHandle(hWnd)
        If window Is Nothing Then Return False
        Dim wasVisible As Boolean = window.Visible
        If command = SW_SHOWNA AndAlso TypeOf window Is Form Then
            Dim owner As Form = Form.ActiveForm
            window.Visible = True
            If owner IsNot Nothing AndAlso owner IsNot window Then owner.Activate()
        Else
            window.Visible = True
        End If
        Return wasVisible
    End Function

    Friend Function GetWindowRect(hWnd As IntPtr, ByRef rect As NativeRect) As Boolean
        Dim window As Control = Control.FromHandle(hWnd)
        If window Is Nothing Then
            rect = New NativeRect()
            Return False
        End If
        Dim bounds As Rectangle = If(window.Parent Is Nothing, window.Bounds, window.Parent.RectangleToScreen(window.Bounds))
        rect.Left = bounds.Left
        rect.Top = bounds.Top
        rect.Right = bounds.Right
        rect.Bottom = bounds.Bottom
        Return True
    End Function

    Friend Function ScreenToClient(hWnd As IntPtr, ByRef point As PaneRect) As Boolean
        Dim window As Control = Control.FromHandle(hWnd)
        If window Is Nothing Then Return False
        Dim client As Point = window.PointToClient(New Point(point.Left, point.Top))
        point.Left = client.X
        point.Top = client.Y
        Return True
    End Function

End Module
