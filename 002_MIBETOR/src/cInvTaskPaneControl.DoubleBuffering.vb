Imports System.Reflection

''' <summary>
''' Styles the task pane's lists: SetPropertyValue switches double buffering, a protected property
''' of every control, so the lists do not flicker while they are drawn over their background image.
''' </summary>
Friend Module ControlStyler

    Friend Sub SetPropertyValue(ByVal target As Control, ByVal value As Boolean)
        Dim doubleBuffered As PropertyInfo = GetType(Control).GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        doubleBuffered.SetValue(target, value, Nothing)
    End Sub

End Module
