' Saves and restores Excel application settings (screen updating, interactivity, events, alerts,
' calculation mode, copying objects with cells, cursor) in nested frames. PushState applies the
' requested values to the application from ExcelExportHelper.ExcelApplication. It then pushes the
' values they replaced as one frame, and PopState removes the newest frame and writes those values
' back. Calls must pair in last-in, first-out order. A setting also saved by an older frame still
' on the stack is left alone on pop, so only the outermost frame that touched an option restores
' its original value.
Option Compare Text

Imports NetOffice.ExcelApi.Enums

Friend Class ExcelStateStack

    Private _id As Integer

    ''' <summary>
    ''' Each element holds one PushState call: the options in the order given, each paired with the
    ''' value it had before that call changed it.
    ''' </summary>
    Private _stateStack As Stack(Of KeyValuePair(Of AppConstants.ApplicationOption, Object)())

    Sub New(ByVal id As Integer)
        _stateStack = New Stack(Of KeyValuePair(Of AppConstants.ApplicationOption, Object)())
        Me._id = id
    End Sub

    ''' <summary>
    ''' Each option's Value must be convertible to its setting's type: Boolean, XlCalculation or
    ''' XlMousePointer. The previous array is indexed like options, so an option not covered by the
    ''' Select Case leaves its slot at the default pair. An empty options array still pushes an
    ''' empty frame, which a later PopState consumes.
    ''' </summary>
    Public Sub PushState(ByVal ParamArray options As KeyValuePair(Of AppConstants.ApplicationOption, Object)())
        Dim previous(options.Length - 1) As KeyValuePair(Of AppConstants.ApplicationOption, Object)
        Dim app As NetOffice.ExcelApi.Application = ExcelExportHelper.ExcelApplication
        ' With no application, nothing is set and no frame is pushed.
        If app IsNot Nothing Then
            For i As Integer = 0 To options.Length - 1
                Dim opt As KeyValuePair(Of AppConstants.ApplicationOption, Object) = options(i)
                Dim key As AppConstants.ApplicationOption = opt.Key
                Dim value As Object = opt.Value
                Select Case key
                    Case AppConstants.ApplicationOption.ScreenUpdating
                        Dim currentScreenUpdating As Boolean = app.ScreenUpdating
                        ' The current value is recorded even when it already matches, so that
                        ' PopState and IsNotSaved know this frame saved ScreenUpdating. The
                        ' property is written only when the value really changes.
                        If currentScreenUpdating <> value Then
                            app.ScreenUpdating = CBool(value)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, currentScreenUpdating)
                    Case AppConstants.ApplicationOption.Interactive
                        Dim currentInteractive As Boolean = app.Interactive
                        If currentInteractive <> value Then
                            app.Interactive = CBool(value)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Interactive, currentInteractive)
                    Case AppConstants.ApplicationOption.EnableEvents
                        Dim currentEnableEvents As Boolean = app.EnableEvents
                        If currentEnableEvents <> value Then
                            app.EnableEvents = CBool(value)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, currentEnableEvents)
                    Case AppConstants.ApplicationOption.DisplayAlerts
                        Dim currentDisplayAlerts As Boolean = app.DisplayAlerts
                        If currentDisplayAlerts <> value Then
                            app.DisplayAlerts = CBool(value)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, currentDisplayAlerts)
                    Case AppConstants.ApplicationOption.Calculation
                        Dim currentCalculation As XlCalculation = app.Calculation
                        ' Calculation and Cursor follow the same pattern with their enum types:
                        ' value is compared late-bound and then cast for the assignment.
                        If currentCalculation <> value Then
                            app.Calculation = CType(value, XlCalculation)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Calculation, currentCalculation)
                    Case AppConstants.ApplicationOption.CopyObjectsWithCells
                        Dim currentCopyObjectsWithCells As Boolean = app.CopyObjectsWithCells
                        If currentCopyObjectsWithCells <> value Then
                            app.CopyObjectsWithCells = CBool(value)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.CopyObjectsWithCells, currentCopyObjectsWithCells)
                    Case AppConstants.ApplicationOption.Cursor
                        Dim currentCursor As XlMousePointer = app.Cursor
                        If currentCursor <> value Then
                            app.Cursor = CType(value, XlMousePointer)
                        End If
                        previous(i) = New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Cursor, currentCursor)
                End Select
            Next
            ' The frame is pushed only after all options are applied, so if a setter throws, no
            ' frame is pushed and the earlier changes stay in place.
            _stateStack.Push(previous)
        End If
    End Sub

    ''' <summary>
    ''' The frame is popped before IsNotSaved runs, so the check sees only older frames. Example: an
    ''' outer push of ScreenUpdating False saves True, and an inner push of ScreenUpdating False
    ''' saves False. Popping the inner frame finds ScreenUpdating in the outer frame and skips it.
    ''' Popping the outer frame, with the stack then empty, restores True.
    ''' </summary>
    Public Sub PopState()
        Dim app As NetOffice.ExcelApi.Application = ExcelExportHelper.ExcelApplication
        If app IsNot Nothing Then
            ' An empty stack makes the call do nothing instead of letting Stack.Pop throw.
            If _stateStack.Count >= 1 Then
                Dim states() As KeyValuePair(Of AppConstants.ApplicationOption, Object) = _stateStack.Pop()
                For Each state As KeyValuePair(Of AppConstants.ApplicationOption, Object) In states
                    Dim key As AppConstants.ApplicationOption = state.Key
                    Dim value As Object = state.Value
                    ' A setting also held by an older frame keeps its present value here; that
                    ' frame restores it when it is popped.
                    If IsNotSaved(key) Then
                        Select Case key
                            Case AppConstants.ApplicationOption.ScreenUpdating
                                If app.ScreenUpdating <> value Then
                                    app.ScreenUpdating = CBool(value)
                                End If
                            Case AppConstants.ApplicationOption.Interactive
                                If app.Interactive <> value Then
                                    app.Interactive = CBool(value)
                                End If
                            Case AppConstants.ApplicationOption.EnableEvents
                                If app.EnableEvents <> value Then
                                    app.EnableEvents = CBool(value)
                                End If
                            Case AppConstants.ApplicationOption.DisplayAlerts
                                If app.DisplayAlerts <> value Then
                                    app.DisplayAlerts = CBool(value)
                                End If
                            Case AppConstants.ApplicationOption.Calculation
                                If app.Calculation <> value Then
                                    app.Calculation = CType(value, XlCalculation)
                                End If
                            Case AppConstants.ApplicationOption.CopyObjectsWithCells
                                If app.CopyObjectsWithCells <> value Then
                                    app.CopyObjectsWithCells = CBool(value)
                                End If
                            Case AppConstants.ApplicationOption.Cursor
                                If app.Cursor <> value Then
                                    app.Cursor = CType(value, XlMousePointer)
                                End If
                        End Select
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no frame still on the stack recorded key. It scans every frame and returns
    ''' False on the first match.
    ''' </summary>
    Private Function IsNotSaved(ByVal key As AppConstants.ApplicationOption) As Boolean
        For Each states As KeyValuePair(Of AppConstants.ApplicationOption, Object)() In _stateStack
            For i As Integer = 0 To states.Length - 1
                If states(i).Key = key Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

End Class
