' Validates changes to rows of typed tables. Each decimal column is checked against a precision
' and scale held in its extended properties, and any overflow is recorded in RowError. Only when
' no error has been recorded does ValidateRowChange send the event, by upper-cased table name, to
' one of four table-specific handlers. ApplyRowErrors and CheckValueBounds do their work between
' SuspendRowEvents and ResumeRowEvents, and they resume in Finally so a thrown exception cannot
' leave the pair unbalanced. Failures in either handler are reported through the row's RowError
' rather than rethrown.
Option Compare Text

Partial Friend Class ColumnMetadataImporter
    ''' <summary>
    ''' Passed as the first argument to QueryView when ApplyRowErrors cascades a delete.
    ''' </summary>
    Private ContextId As Integer

    ''' <summary>
    ''' Add and Change actions run the decimal checks. Every action, including Delete, then reaches
    ''' the dispatch at the end if RowError is still empty.
    ''' </summary>
    Private Sub ValidateRowChange(sender As Object, e As DataRowChangeEventArgs)
        Dim table As TypedDataTable
        Dim text As String
        Dim ordinal As Integer, precision As Integer, scale As Integer, length As Integer, fraction As Integer, position As Integer
        Dim valid As Boolean
        Dim column As DataColumn
        Dim tableName As String
        Dim decimalType As Type
        Dim row As TypedDataRow = CType(e.Row, TypedDataRow)
        table = CType(e.Row.Table, TypedDataTable)
        If e.Action = DataRowAction.Change Or e.Action = DataRowAction.Add Then
            decimalType = GetType(Decimal)
            For Each column In table.Columns
                If column.DataType Is decimalType Then
                    ordinal = column.Ordinal
                    If Not IsDBNull(row(ordinal)) Then
                        ' Columns without the UpperBoundColumn property are skipped. That
                        ' property's value is taken as the total number of digits, and the
                        ' LowerBoundColumn value as the digits allowed after the marker found by
                        ' InStr.
                        If column.ExtendedProperties.ContainsKey(UpperBoundColumn) Then
                            precision = CInt(column.ExtendedProperties(UpperBoundColumn))
                            scale = CInt(column.ExtendedProperties(LowerBoundColumn))
                            text = CStr(row(ordinal)).TrimStart(CChar(""), CChar(""))
                            position = InStr(text, "", CompareMethod.Text)
                            If position <> 0 Then
                                text = text.TrimEnd(CChar(""))
                                text.TrimEnd(CChar(""))
                            End If
                            ' When the marker is present it is not counted, so length becomes the
                            ' digit count.
                            length = text.Length
                            If position <> 0 Then
                                length = length - 1
                            End If
                            fraction = 0
                            valid = True
                            ' Example with precision 5 and scale 2: a six-character text with the
                            ' marker at position 4 gives length 5 and fraction 5-4+1=2. That
                            ' leaves 3 integer digits, which fits. A four-digit text with no
                            ' marker exceeds the 3 integer digits allowed and fails.
                            If length <= precision Then
                                If position = 0 Then
                                    If length > precision - scale Then
                                        valid = False
                                    End If
                                Else
                                    fraction = length - position + 1
                                    If fraction <= scale Then
                                        If length - fraction > precision - scale Then
                                            valid = False
                                        End If
                                    Else
                                        valid = False
                                    End If
                                End If
                            Else
                                valid = False
                            End If
                            If Not valid Then
                                ' Messages are appended to any existing RowError, so several
                                ' failing columns build up in one row.
                                row.RowError = CStr(IIf(row.RowError = "", "", row.RowError & "") & "" & column.ColumnName & "" & column.ExtendedProperties(LabelColumn) & "" & "" & CStr(row(ordinal)))
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' A row that already carries an error, from these checks or from earlier, skips the
        ' table-specific handlers entirely.
        If row.RowError = "" Then
            tableName = UCase(table.TableName)
            If tableName = "".ToUpper() Then
                ApplyRowErrors(sender, e)
            ElseIf tableName = "".ToUpper() Then
                HandleRowChanged(sender, e)
            ElseIf tableName = "".ToUpper() Then
                CheckValueBounds(sender, e)
            ElseIf tableName = "".ToUpper() Then
                HandleRowChanging(sender, e)
            End If
        End If
    End Sub

    Private Sub ApplyRowErrors(sender As Object, e As DataRowChangeEventArgs)
        Dim row As TypedDataRow
        Dim view As DataView
        Dim index As Integer
        If e.Action = DataRowAction.Change OrElse e.Action = DataRowAction.Delete Then
            row = CType(e.Row, TypedDataRow)
            SuspendRowEvents()
            Try
                Select Case e.Action
                    Case DataRowAction.Delete
                        view = QueryView(ContextId, CStr("SELECT * from " & row("", DataRowVersion.Original) & ""), "", True, True)
                        If view Is Nothing Then Return
                        ' Deleting from the end keeps the remaining indexes valid as the view
                        ' shrinks.
                        For index = view.Count - 1 To 0 Step -1
                            view(index).Delete()
                        Next
                    Case DataRowAction.Change
                        ' RemoveRecord is called with the old and new values only when the field
                        ' differs from its original value. A False result or any exception marks
                        ' the row with an error instead of propagating.
                        If row("") <> row("", DataRowVersion.Original) Then
                            If Not RemoveRecord(CStr(row("", DataRowVersion.Original)), CStr(row(""))) Then
                                row.RowError = CStr("" & row("", DataRowVersion.Original))
                            End If
                        End If
                End Select
            Catch ex As Exception
                row.RowError = CStr("" & row("", DataRowVersion.Original))
            Finally
                ResumeRowEvents()
            End Try
        End If
    End Sub

    Private Sub CheckValueBounds(sender As Object, e As DataRowChangeEventArgs)
        Dim oldKey As String, newKey As String
        Dim oldValue As Decimal, newValue As Decimal
        Dim ok As Boolean
        Dim row As TypedDataRow = CType(e.Row, TypedDataRow)
        ' Starts True so that unmatched actions, or a change with the same key and value, leave
        ' RowError untouched.
        ok = True
        SuspendRowEvents()
        Try
            Select Case e.Action
                Case DataRowAction.Delete
                    ok = TrySetValue(CStr(row("", DataRowVersion.Original)), row("", DataRowVersion.Original))
                Case DataRowAction.Change
                    If row.HasVersion(DataRowVersion.Original) Then
                        oldKey = CStr(row("", DataRowVersion.Original))
                        newKey = CStr(row(""))
                        oldValue = CDec(row("", DataRowVersion.Original))
                        newValue = CDec(row(""))
                        ' When the key changes, the old value is credited back to the old key and
                        ' the new value is debited from the new key. And evaluates both calls even
                        ' if the first returns False.
                        If StrComp(oldKey, newKey, CompareMethod.Text) <> 0 Then
                            ok = TrySetValue(oldKey, oldValue) And TrySetValue(newKey, -1 * newValue)
                        ElseIf oldValue <> newValue Then
                            ' With the same key only the difference is applied; for example, old
                            ' 10 and new 4 pass 6.
                            ok = TrySetValue(newKey, oldValue - newValue)
                        End If
                    End If
                Case DataRowAction.Add
                    ' An added row debits its full value, mirroring the credit of the original
                    ' value made on Delete.
                    ok = TrySetValue(CStr(row("")), -1 * row(""))
            End Select
            If Not ok Then
                row.RowError = ""
            End If
        Catch ex As Exception
            ' The exception's message becomes the row error, replacing any earlier text.
            row.RowError = ex.Message
        Finally
            ResumeRowEvents()
        End Try
    End Sub
End Class
