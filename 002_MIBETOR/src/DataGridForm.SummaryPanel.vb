' Fills the summary grid from aggregates of the table behind the data view, colors item rows as
' they paint, and lets the form act as a modal picker. RefreshSummaryPanel chooses one of four
' builders by current row and CurrentState. Each builder reads counts through table.Compute,
' derives one more figure by subtraction and replaces every row of GridSummaryView. The _isLoaded
' flag is shared state: GetSelectedRecords sets it for the whole dialog session, which makes every
' builder do nothing and sends a double-click down the picking branch. The pre-paint handlers map
' an integer cell to a color field and ignore any failure.
Option Compare Text

Partial Friend Class DataGridForm
    Inherits MainForm2

    ''' <summary>
    ''' Shows six figures. The fourth is the part of the first aggregate not covered by the next
    ''' two; for example, 10, 3 and 2 give 5. The two amounts go through CDec, so fractional sums
    ''' are kept.
    ''' </summary>
    Private Sub WriteSummaryRow()
        Dim table As TypedDataTable
        Dim firstAmount As Decimal
        Dim secondAmount As Decimal
        Dim rows As DataGridViewRowCollection
        Dim values(3) As String

        If Not _isLoaded Then
            table = CType(_dataView.Table, TypedDataTable)
            values(0) = CStr(table.Compute("", ""))
            values(1) = CStr(table.Compute("", "" & 0))
            values(2) = CStr(table.Compute("", "" & 1))
            ' CLng means the three aggregates must be whole numbers; a fractional value would be
            ' rounded before subtracting.
            values(3) = CStr(CLng(values(0)) - CLng(values(1)) - CLng(values(2)))
            firstAmount = CDec(CStr(table.Compute("", "")))
            secondAmount = CDec(CStr(table.Compute("", "")))

            rows = GridSummaryView.Rows
            rows.Clear()
            rows.Add("", values(0))
            rows.Add("", values(1))
            rows.Add("", values(2))
            rows.Add("", values(3))
            rows.Add("", CStr(firstAmount))
            rows.Add("", CStr(secondAmount))
            rows = Nothing
        End If
    End Sub

    Private Sub BuildDetailRows()
        Dim table As TypedDataTable
        Dim rows As DataGridViewRowCollection
        Dim values(2) As String

        If Not _isLoaded Then
            table = CType(_dataView.Table, TypedDataTable)
            values(0) = CStr(table.Compute("", ""))
            values(1) = CStr(table.Compute("", "" & 0))
            ' CDbl is used here instead of CLng, so fractional aggregates subtract without
            ' rounding.
            values(2) = CStr(CDbl(values(0)) - CDbl(values(1)))

            rows = GridSummaryView.Rows
            rows.Clear()
            rows.Add("", values(0))
            rows.Add("", values(1))
            rows.Add("", values(2))
            rows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Filters every aggregate by the current row's key when a row is current; otherwise the counts
    ''' cover the whole table.
    ''' </summary>
    Private Sub RefreshSelectionInfo()
        Dim key As String
        Dim total As Integer
        Dim firstCount As Integer
        Dim secondCount As Integer
        Dim remainder As Integer
        Dim table As TypedDataTable
        Dim rows As DataGridViewRowCollection

        If Not _isLoaded Then
            If _currentRow IsNot Nothing Then
                key = CStr(_currentRow(""))
            Else
                key = ""
            End If

            table = CType(_dataView.Table, TypedDataTable)
            ' IIf picks the filter for each Compute call: a plain one when there is no key, and
            ' one that also contains the key when there is.
            total = CInt(table.Compute("", CStr(IIf(key = "", "", "" & key & ""))))
            firstCount = CInt(table.Compute("", CStr(IIf(key = "", "" & 0, "" & 0 & "" & key & ""))))
            secondCount = CInt(table.Compute("", CStr(IIf(key = "", "" & 1, "" & 1 & "" & key & ""))))
            remainder = total - firstCount - secondCount

            rows = GridSummaryView.Rows
            rows.Clear()
            ' The key row appears only when there is a key, so the panel has either four or five
            ' rows.
            If key <> "" Then
                rows.Add("", key)
            End If
            rows.Add("", CStr(total))
            rows.Add("", CStr(firstCount))
            rows.Add("", CStr(secondCount))
            rows.Add("", CStr(remainder))
            rows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows three rows; the third is the total minus the first filtered count, so 8 and 3 give 5.
    ''' </summary>
    Private Sub AddTotalsRow()
        Dim total As Integer
        Dim closedCount As Integer
        Dim openCount As Integer
        Dim rows As DataGridViewRowCollection

        If Not _isLoaded Then
            Dim table As TypedDataTable = CType(_dataView.Table, TypedDataTable)
            total = CInt(table.Compute("", ""))
            closedCount = CInt(table.Compute("", "" & 0))
            openCount = total - closedCount

            rows = GridSummaryView.Rows
            rows.Clear()
            rows.Add("", CStr(total))
            rows.Add("", CStr(closedCount))
            rows.Add("", CStr(openCount))
            rows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the left summary panel with the builder that fits the listed table. The panel is
    ''' only informative, so a failure leaves it as it was.
    ''' </summary>
    Private Sub RefreshSummaryPanel()
        Try
            ' Order matters: a current row wins over every state check, so the key-filtered
            ' builder runs even when the state would select another builder.
            If _currentRow IsNot Nothing OrElse CurrentState = Criteria._c1 Then
                RefreshSelectionInfo()
            ElseIf CurrentState = Criteria._q1 Then
                WriteSummaryRow()
            ElseIf CurrentState = Criteria._us OrElse CurrentState = Criteria._pb Then
                AddTotalsRow()
            Else
                BuildDetailRows()
            End If
        Catch ex As Exception
        End Try
    End Sub

    <DebuggerStepThrough()>
    Private Sub OnGridDataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles ItemGrid.DataError
        ' The flag is set before the message box shows, so any data errors raised while it is
        ' open, and all later ones, are dropped until something clears the flag.
        If Not _errorShown Then
            _errorShown = True
            ShowMessage("" & ItemGrid.Columns(e.ColumnIndex).Name & "" & e.Exception.Message, MsgBoxStyle.Exclamation + vbOKOnly, DefaultCaption)
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub ColorRowByStatus(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)
        Dim rowColor As Integer
        Dim row As DataGridViewRow
        Try
            row = ItemGrid.Rows(e.RowIndex)
            Select Case CInt(row.Cells("").Value)
                Case 0
                    rowColor = _defaultRowColor
                Case 1
                    rowColor = _evenRowColor
                Case 2
                    rowColor = _filterCount
                Case Else
                    rowColor = _defaultRowColor
            End Select

            row.DefaultCellStyle.ForeColor = Color.FromArgb(rowColor)
        Catch ex As Exception
        End Try
    End Sub

    <DebuggerStepThrough()>
    Private Sub ColorRowByPriority(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)
        Dim value As Integer
        Dim rowColor As Integer
        Dim row As DataGridViewRow
        Try
            row = ItemGrid.Rows(e.RowIndex)
            value = CInt(row.Cells("").Value)
            If value = 0 Then
                rowColor = _buttonRowY
            ElseIf value = 1 Then
                rowColor = _pageSize
            Else
                rowColor = _buttonRowY
            End If

            row.DefaultCellStyle.ForeColor = Color.FromArgb(rowColor)
        Catch ex As Exception
        End Try
    End Sub

    <DebuggerStepThrough()>
    Private Sub ColorRowByCategory(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)
        Dim rowColor As Integer
        Dim value As Integer
        Dim row As DataGridViewRow
        Try
            row = ItemGrid.Rows(e.RowIndex)
            value = CInt(row.Cells("").Value)
            Select Case value
                Case 0
                    rowColor = _closedColor
                Case 1
                    rowColor = _archivedColor
                Case 2
                    rowColor = _pendingColor
                Case Else
                    rowColor = _closedColor
            End Select

            row.DefaultCellStyle.ForeColor = Color.FromArgb(rowColor)
        Catch ex As Exception
        End Try
    End Sub

    <DebuggerStepThrough()>
    Private Sub ColorRowByState(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)
        Dim value As Integer
        Dim rowColor As Integer
        Dim row As DataGridViewRow
        Try
            row = ItemGrid.Rows(e.RowIndex)
            value = CInt(row.Cells("").Value)
            If value = 0 Then
                rowColor = _columnCount
            ElseIf value = 1 Then
                rowColor = _lastColumnIndex
            Else
                rowColor = _columnCount
            End If

            row.DefaultCellStyle.ForeColor = Color.FromArgb(rowColor)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ItemGrid.CellDoubleClick
        Try
            ' A row index of -1 is the header row, so double-clicks there do nothing.
            If e.RowIndex <> -1 Then
                If Not _isLoaded Then
                    ' Browsing: the clicked record opens in its edit dialog. Picking: the selected
                    ' rows are added and the form closed.
                    ProcessCommand(0, GetCurrentRecord())
                Else
                    OnRowsRefresh(Nothing, Nothing)
                    OnFormLoad(Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            ' Any failure from either branch is shown to the user rather than passed to the
            ' caller.
            ShowMessage(ex.Message, MsgBoxStyle.Exclamation, DefaultCaption)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the key value from the bound current item, using the key column named for
    ''' CurrentState. Criteria then resolves it to a typed row. Returns Nothing when the binding
    ''' source has no current item.
    ''' </summary>
    Private Function GetCurrentRecord() As TypedDataRow
        Dim record As TypedDataRow
        Dim keyValue As Object

        If ItemBindingSource.Current IsNot Nothing Then
            keyValue = CType(ItemBindingSource.Current, DataRowView).Item(Criteria.GetKeyColumnName(CurrentState))
            record = Criteria.LookupRecord(CurrentState, keyValue)
        Else
            record = Nothing
        End If

        Return record
    End Function

    ''' <summary>
    ''' Runs the form as a modal picker. allowMultiple is stored in _isFiltering, and _keyCollection
    ''' is cleared first, so closing without a selection returns Nothing.
    ''' </summary>
    Public Function GetSelectedRecords(ByVal allowMultiple As Boolean) As TypedDataRow()
        Dim records() As TypedDataRow
        Dim index As Integer

        _isLoaded = True
        _isFiltering = allowMultiple
        _keyCollection = Nothing

        ' With an empty view the dialog never opens; a message is shown and Nothing is returned.
        If _dataView.Count >= 1 Then
            Try
                Me.ShowDialog()
                If _keyCollection Is Nothing Then
                    records = Nothing
                Else
                    ' _keyCollection is read from index 1 and copied into a zero-based array, so a
                    ' count of 3 fills records(0) to records(2).
                    ReDim records(_keyCollection.Count - 1)
                    For index = 1 To _keyCollection.Count
                        records(index - 1) = CType(_keyCollection(index), TypedDataRow)
                    Next
                End If
            Catch ex As Exception
                ' A failure during the dialog or the copy is treated the same as no selection.
                records = Nothing
            End Try
        Else
            ShowMessage("", MsgBoxStyle.Exclamation, DefaultCaption)
            records = Nothing
        End If

        ' Runs on every path, so the summary builders and the browse branch of the double-click
        ' work again after the picker closes.
        _isLoaded = False
        Return records
    End Function

End Class
