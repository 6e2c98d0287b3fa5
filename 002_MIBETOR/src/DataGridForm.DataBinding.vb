' Loads and binds the grid's data and sets up the filter controls that belong to it, with Option
' Compare Text making the file's plain string comparisons case-insensitive. LoadData binds the
' grid and rebuilds FieldCombo along with the arrays _fieldNames2 and _fieldCodes.
' FillOperatorList depends on those arrays, matching by position, so LoadData must run before the
' operator list can offer the typed operator set. ImportDataSet merges changes that arrive from
' Criteria events. ReloadIfMatches, the sort handler and BuildFieldList keep the grid and
' ItemBindingSource in step.
Option Compare Text

Partial Class DataGridForm
    Inherits MainForm2

#Region "_Declarations"
#End Region

#Region "Indices"

#End Region 'Indices

    ''' <summary>
    ''' Reads integer layout settings from ActiveConfig for the current state. At most one branch
    ''' runs, and fields not assigned for that state keep their previous values. CInt throws if a
    ''' setting cannot be converted to an integer.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub LoadLayoutValues()
        If CurrentState = Criteria._c1 Then
            _defaultRowColor = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.C1))
            _evenRowColor = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.ContputerName))
            _filterCount = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.maxDate))
        ElseIf CurrentState = Criteria._us Then
            _buttonRowY = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.USRSession))
            _pageSize = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.pgmId))
        ElseIf CurrentState = Criteria._q1 Then
            _closedColor = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.statusCode))
            _archivedColor = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.createDate))
            _pendingColor = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.System_Func_ID))
        ElseIf CurrentState = Criteria._pb Then
            _columnCount = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.Pgm))
            _lastColumnIndex = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.rootcauseCode1))
        End If
    End Sub

#Region "_Methods"
    ''' <summary>
    ''' Binds the grid through the helper first. Only when _isDataBound is set does it rebuild the
    ''' field list from the configuration rows for this table and sort order. RefreshSummaryPanel
    ''' runs in either case.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Sub LoadData()
        ExcelExportHelper.BindGridData(_formId, TableName, _tableName, SortOrder, ItemBindingSource, ItemGrid)
        If _isDataBound Then
            Dim col As String
            Dim oRow As TypedDataRow
            Dim dv As DataView
            Dim jtm As Object
            Dim iLoop As Integer
            Dim i As Integer
            Dim resultNames As String
            Dim headernames As String
            Dim aHeaders() As String
            Dim itm As String

            Dim store As XmlTableStore = ExcelExportHelper.ReportConfigs(TableName).Config
            oRow = store.FindRecordByColumn(_tableName, SortOrder)
            dv = store.CreateView(oRow)

            ' The combo is emptied so that each item position lines up with the entry at the same
            ' index in _fieldCodes built below.
            If FieldCombo.Items.Count <> 0 Then
                FieldCombo.Items.Clear()
            End If

            resultNames = ""
            headernames = ""
            ' Only flagged rows contribute. For example, rows with columns Name and Qty whose
            ' kinds are 0 and 1 give resultNames "Name, Qty" and headernames "0, 1". These split
            ' into {"Name","Qty"} and codes {0,1}.
            For i = 0 To dv.Count - 1
                If dv(i)("") = True Then
                    col = CStr(dv(i)("_col"))
                    resultNames = CStr(resultNames & IIf(resultNames = "", "", ", ") & col)
                    headernames = CStr(headernames & IIf(headernames = "", "", ", ") & Criteria.GetColumnKind(CurrentState, col))
                    itm = Criteria.GetCaption(CurrentState, col)
                    ' When the caption is empty or equals the column name ignoring case, the row's
                    ' own value is shown instead of the caption.
                    If itm = "" OrElse StrComp(itm, col, CompareMethod.Text) = 0 Then
                        FieldCombo.Items.Add(dv(i)(""))
                    Else
                        FieldCombo.Items.Add(itm)
                    End If
                End If
            Next

            ' The names and headers are joined with ", " and split apart again, so a column name
            ' or header containing ", " would shift every later entry. If no row is flagged, the
            ' header list splits to a single empty entry, and the codes array is left empty.
            _fieldNames2 = Split(resultNames, ", ", -1, CompareMethod.Text)
            aHeaders = Split(headernames, ", ", -1, CompareMethod.Text)
            If headernames = "" Then
                ReDim _fieldCodes(-1)
            Else
                ReDim _fieldCodes(UBound(aHeaders))
            End If
            ' When no row is flagged, ReDim to -1 gives UBound -1, so this loop does not run.
            ' CShort throws if a header part is not numeric.
            For iLoop = 0 To UBound(_fieldCodes)
                _fieldCodes(iLoop) = CShort(aHeaders(iLoop))
            Next

            ' In these states the combo gains two items beyond the end of _fieldCodes.
            ' FillOperatorList's bounds check gives those items the text operator set.
            If CurrentState = Criteria._q1 OrElse CurrentState = Criteria._pb OrElse CurrentState = Criteria._Su Then
                FieldCombo.Items.Add("")
                FieldCombo.Items.Add("")
            End If

            ' The field text is set before FillOperatorList runs and before the operator index is applied.
            ' Reading jtm(1) expects at least two parts.
            If oRow("") <> "" Then
                jtm = Split(CStr(oRow("")), "", -1, CompareMethod.Text)
                If IsArray(jtm) Then
                    FieldCombo.Text = CStr(jtm(0))
                    ' Called directly so the operator items exist before SelectedIndex is set. An
                    ' index outside the rebuilt list throws ArgumentOutOfRangeException.
                    FillOperatorList(FieldCombo, Nothing)
                    If IsNumeric(jtm(1)) Then
                        OperatorCombo.SelectedIndex = CShort(jtm(1))
                    End If
                End If
            End If
        End If
        RefreshSummaryPanel()
    End Sub

    ''' <summary>
    ''' Fills the operator list for the field chosen in FieldCombo by the field's value kind in
    ''' _fieldCodes (0 text, otherwise date or number).
    ''' </summary>
    Private Sub FillOperatorList(sender As Object, e As EventArgs) Handles FieldCombo.SelectedIndexChanged
        ' Text that matches no item gives -1, which falls to the text operators. For example, with
        ' codes {0,1}, selecting the second item gives index 1 and code 1, so the six comparison
        ' operators are listed.
        Dim index As Integer = FieldCombo.Items.IndexOf(FieldCombo.Text)
        OperatorCombo.Items.Clear()
        If index >= 0 AndAlso _fieldCodes IsNot Nothing AndAlso index <= UBound(_fieldCodes) AndAlso _fieldCodes(index) <> 0 Then
            OperatorCombo.Items.AddRange(New Object() {"=", "<>", ">", ">=", "<", "<="})
        Else
            OperatorCombo.Items.AddRange(New Object() {"=", "<>", "Like"})
        End If
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles FilterHelpLabel.Click
        ' Passes this form's id to the helper's reporting routine when the help label is clicked.
        ExcelExportHelper.ReportError(_formId, "")
    End Sub

    ''' <summary>
    ''' Runs on the Shown event and brings the form forward until _isLoaded is set. Any exception
    ''' from BringToFront is ignored.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Shown
        If Not _isLoaded Then
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Looks for the table named _tableName, compared ignoring case. GetChanges returns Nothing
    ''' when that table has no pending changes, and the loop then continues. After the first merge,
    ''' Exit For stops the search.
    ''' </summary>
    Private Sub ImportDataSet(ds As DataSet) Handles Criteria._Oj
        Dim oTable As DataTable
        Dim keyName As String
        Dim keyValue As String
        Dim rowIndex As Integer
        Try
            For Each dt As DataTable In ds.Tables
                If StrComp(dt.TableName, _tableName, CompareMethod.Text) = 0 Then
                    oTable = dt.GetChanges()
                    If oTable IsNot Nothing Then
                        ' With preserveChanges False, incoming values overwrite local ones.
                        ' AcceptChanges then commits them, so the merged rows are not left
                        ' pending.
                        _dataView.Table.Merge(oTable, False)
                        _dataView.Table.AcceptChanges()
                        RefreshSummaryPanel()
                        If Me.Visible Then
                            If CurrentState = Criteria._c1 OrElse CurrentState = Criteria._q1 OrElse CurrentState = Criteria._us Then
                                ' Focus moves only for a single newly added row, and only while
                                ' the form is visible in one of these three states. Find returns
                                ' -1 when the key is not present, which leaves the current cell
                                ' unchanged.
                                If oTable.Rows.Count = 1 AndAlso oTable.Rows(0).RowState = DataRowState.Added Then
                                    keyName = Criteria.GetKeyColumnName(CurrentState)
                                    keyValue = CStr(oTable.Rows(0)(keyName))
                                    rowIndex = ItemBindingSource.Find(keyName, keyValue)
                                    If rowIndex >= 0 Then
                                        ItemGrid.CurrentCell = ItemGrid.Rows(rowIndex).Cells(keyName)
                                    End If
                                End If
                            End If
                        End If
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are reported through the app module and not rethrown, so an event source
            ' raising _Oj does not see the failure.
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

#Region "Rowfilter and Sort"
    ''' <summary>
    ''' UCase on both sides makes the match case-insensitive, and only the table for the current
    ''' state triggers a reload.
    ''' </summary>
    Private Sub ReloadIfMatches(sender As String) Handles Criteria._afA
        If UCase(Criteria.GetTableNameAt(CurrentState)) = UCase(sender) Then
            LoadData()
        End If
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub HandleSortChanged(sender As Object, e As EventArgs) Handles ItemGrid.Sorted
        ' Copies the grid's sort column into ItemBindingSource.Sort so the ordering is applied at
        ' the binding source.
        Dim colsortStr As String = ItemGrid.SortedColumn.DataPropertyName
        If ItemGrid.SortOrder = System.Windows.Forms.SortOrder.Descending Then
            colsortStr = colsortStr & ""
        End If
        ItemBindingSource.Sort = colsortStr
    End Sub

    ''' <summary>
    ''' Moves the current cell one row up when shift is False and one row down when it is True, in
    ''' the key column, and returns that row's key value. At the first or last row nothing moves and
    ''' the initial value is returned.
    ''' </summary>
    Friend Function BuildFieldList(shift As Boolean) As String
        Dim keyName As String
        Dim sString As String = ""
        keyName = Criteria.GetKeyColumnName(CurrentState)
        If Not shift Then
            If ItemGrid.CurrentRow.Index > 0 Then
                ItemGrid.CurrentCell = ItemGrid.Rows(ItemGrid.CurrentRow.Index - 1).Cells(keyName)
                sString = CStr(ItemGrid.CurrentRow.Cells(keyName).Value)
            End If
        Else
            ' With 5 rows and the current index 3, this moves to row 4; at index 4 the test fails
            ' and the row stays.
            If ItemGrid.Rows.Count > ItemGrid.CurrentRow.Index + 1 Then
                ItemGrid.CurrentCell = ItemGrid.Rows(ItemGrid.CurrentRow.Index + 1).Cells(keyName)
                sString = CStr(ItemGrid.CurrentRow.Cells(keyName).Value)
            End If
        End If
        Return sString
    End Function
#End Region 'Rowfilter and Sort
#End Region '_Methods

End Class
