Imports NetOffice.ExcelApi

Partial Class ExcelPaneZoom

    ''' <summary>
    ''' The Excel window that the tag is placed over.
    ''' </summary>
    Private Function GetWindowHandle() As IntPtr
        Return ExcelDna.Integration.ExcelDnaUtil.WindowHandle
    End Function

    ''' <summary>
    ''' A click on the tag or its icon is reported to the sheet that shows it.
    ''' </summary>
    Private Sub OnMyControlClick(sender As Object, e As EventArgs)
        RaiseEvent Notified()
    End Sub

    ''' <summary>
    ''' Hides the tag and forgets the cell, caption and column it was shown for.
    ''' </summary>
    Friend Sub ClearTag()
        If Visible Then Hide()
        _rngConfirm = Nothing
        _strConChar = ""
        _iConCol = 0
    End Sub

    ''' <summary>
    ''' Shows the tag beside the target cell for the named field of the given column.
    ''' </summary>
    Friend Sub ShowTag(target As Range, caption As String, level As Integer, tip As String)
        _rngConfirm = target
        _strConChar = caption
        _iConCol = level
        Text = tip
        UpdateChain()
    End Sub

    ''' <summary>
    ''' Places the tag at the right edge of its cell in the active window, without taking the
    ''' focus. A tag without a cell, or whose cell is scrolled out of view, is hidden.
    ''' </summary>
    Friend Sub UpdateChain()
        Dim window As Window
        Dim area As Range
        Dim cell As Range
        Dim nextCell As Range
        Dim offsetLeft As Integer
        Dim offsetTop As Integer
        Dim windowRect As WindowNative.NativeRect

        If _rngConfirm Is Nothing Then
            If Visible Then Hide()
            Exit Sub
        End If

        window = ExcelExportHelper.ExcelApplication.ActiveWindow
        area = window.VisibleRange
        cell = _rngConfirm.MergeArea

        If cell.Row < area.Row OrElse cell.Row > area.Row + area.Rows.Count - 1 OrElse
           cell.Column < area.Column OrElse cell.Column > area.Column + area.Columns.Count - 1 Then
            If Visible Then Hide()
            Exit Sub
        End If

        ' The offset is counted up to the first cell right of the (merged) target cell.
        CalcScale(wResize, hResize)
        nextCell = CType(cell.Worksheet.Cells(cell.Row, cell.Column + cell.Columns.Count), Range)
        CalcRangeOffset(area, nextCell, CSng(window.Zoom) / 100, offsetLeft, offsetTop)

        WindowNative.GetWindowRect(GetWindowHandle(), windowRect)
        Location = New Point(windowRect.Left - WindowBounds.Left + offsetLeft,
                             windowRect.Top - WindowBounds.Top + offsetTop)
        ImgIcon.BackColor = _clrIntermediateProgress

        If Not Visible Then WindowNative.ShowWindow(Handle, WindowNative.SW_SHOWNA)
    End Sub

End Class
