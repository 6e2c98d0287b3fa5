' Provides the toolbar commands, row-edit commit, accumulated row selection, closing and load-time
' setup of the grid form. On load it pulls the options and the stored layout record for TableName
' from ExcelExportHelper.ReportConfigs, binds _dataView through a new ItemBindingSource, sizes and
' places the window, then switches the UI between browse mode (_isLoaded False) and selection
' mode. Toolbar clicks dispatch on the item's integer Tag, and unmatched tags go to
' ProcessCommand. Criteria must be assigned during load before any handler compares CurrentState
' against it; _dataView, _keyCollection and _isLoaded are shared across the handlers.
Option Compare Text
Imports System.Reflection
Imports System.Runtime.InteropServices

Partial Friend Class DataGridForm
    Inherits MainForm2

    Private Sub OnBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingCompleteEventArgs) Handles ItemBindingSource.BindingComplete
        If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate Then
            If e.Exception Is Nothing Then
                ' After a successful control-to-source push, ending the edit commits the value to
                ' the underlying row at once instead of leaving the row in edit mode; failed
                ' updates are left pending.
                e.Binding.BindingManagerBase.EndCurrentEdit()
            End If
        End If
    End Sub

    Private Sub OnToolStripItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CommandStrip.ItemClicked
        Dim filter As String
        ' A Tag of Nothing converts to 0 and falls to Case Else, so it reaches ProcessCommand(0);
        ' a non-numeric Tag throws here, outside any Try.
        Select Case CInt(e.ClickedItem.Tag)
            Case 12 ' Sao chép
                If ItemGrid.RowCount >= 1 Then
                    If ItemGrid.SelectedRows Is Nothing Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        Return
                    End If
                    ' Copies cell values only, with no header line.
                    ItemGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                    Try
                        Clipboard.SetDataObject(ItemGrid.GetClipboardContent())
                        AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
                    Catch EX As ExternalException
                        AppModule.FormatErrorMessage(_formId, New Exception("" & EX.Message), "", False)
                    End Try
                End If
            Case 1 ' Nạp lại các giá trị cho bảng
                Try
                    ' Unsaved edits are discarded before the re-query so the rebuilt view does not
                    ' inherit pending changes.
                    _dataView.Table.RejectChanges()
                    filter = ""
                    ' A filter is built from the current row only for states _31 and _q1. Any
                    ' other state with a current row shows a warning but still reloads with the
                    ' empty filter.
                    If _currentRow IsNot Nothing Then
                        If CurrentState = Criteria._31 Then
                            filter = "" & _currentRow("") & ""
                        ElseIf CurrentState = Criteria._q1 Then
                            filter = "" & _currentRow("") & ""
                        Else
                            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        End If
                    End If
                    ' The fresh view replaces _dataView and is rebound before LoadData, so later
                    ' commands such as export use the reloaded data.
                    _dataView = Criteria.QueryView(CurrentState, filter, "", True, False)
                    ItemBindingSource.DataSource = _dataView
                    LoadData()
                Catch EX As Exception
                    AppModule.FormatErrorMessage(_formId, EX, "", False)
                    Criteria.RejectChangesAndClear()
                End Try
            Case 2
                Try
                    ExcelExportHelper.ExportViewToFile(_formId, ItemGrid, _dataView)
                Catch EX As Exception
                    AppModule.FormatErrorMessage(_formId, EX, "", False)
                End Try
            Case 5 ' Thêm dòng mới
                Try
                    ' Looks up the stored layout record for this table and sort order and hands
                    ' the column picker a view over it together with the live grid.
                    Dim store As XmlTableStore = ExcelExportHelper.ReportConfigs(TableName).Config
                    Dim record As TypedDataRow = store.FindRecordByColumn(_tableName, SortOrder)
                    Dim view As DataView = store.CreateView(record)
                    Call New ColumnPickerForm(_formId, TableName, ItemGrid, view).ShowDialog()
                Catch EX As Exception
                    AppModule.FormatErrorMessage(_formId, EX, "", False)
                End Try
            Case 8
                ExcelExportHelper.ReportError(_formId, "")
            Case 10
                Dim settingsForm As New StatusColorSettingsForm
                ' Only a confirmed edit reloads layout values and repaints, so the new colours
                ' show without reopening the form.
                If settingsForm.EditTarget(_tableName) Then
                    LoadLayoutValues()
                    ItemGrid.Refresh()
                End If
            Case 11
                Call New SortCommand(_formId, TableName, CurrentState).ShowDialog()
            Case Else
                Try
                    ' Any exception from the forwarded command is rewrapped with only its message.
                    ProcessCommand(CInt(e.ClickedItem.Tag))
                Catch EX As Exception
                    AppModule.FormatErrorMessage(_formId, New Exception("" & EX.Message), "", False)
                End Try
        End Select
    End Sub

    Private Sub OnRowsRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddItemButton.Click
        Dim columnName As String
        Dim summary As String
        Dim index As Integer
        Dim row As TypedDataRow
        Dim count, position As Integer
        ' Acts only in selection mode, where load shows this button just when _isFiltering is set.
        If _isLoaded Then
            Try
                If ItemGrid.SelectedRows IsNot Nothing Then
                    ' Created once and kept across clicks, so every press adds to the earlier
                    ' picks instead of replacing them.
                    If _keyCollection Is Nothing Then
                        _keyCollection = New Collection()
                    End If
                    columnName = Criteria.GetKeyColumnName(CurrentState)
                    If StrComp(columnName, "", CompareMethod.Text) = 0 Then
                        columnName = ""
                    End If
                    ' Collection.Add throws on a duplicate key, hence the Contains test: selecting
                    ' rows keyed A and B, then A again, leaves two entries.
                    For index = ItemGrid.SelectedRows.Count - 1 To 0 Step -1
                        ' Late-bound property read on the bound item, cast to TypedDataRow to
                        ' reach the key column.
                        row = CType(CallByName(ItemGrid.SelectedRows(index).DataBoundItem, "", CallType.Get), TypedDataRow)
                        If Not _keyCollection.Contains("" & row(columnName)) Then
                            _keyCollection.Add(row, "" & row(columnName))
                        End If
                    Next
                    summary = ""
                    count = _keyCollection.Count
                    ' VB Collection indexes from 1, so the loop runs 1 To Count in insertion
                    ' order.
                    For position = 1 To count
                        ' The separator is added only once summary is non-empty, so the first key
                        ' has none in front of it.
                        summary = summary & IIf(summary = "", "", "") & CType(_keyCollection(position), TypedDataRow)(columnName)
                    Next
                    SelectionHelpLabel.Text = "" & Resources2.TextResource11 & "" & Resources2.TextResource08 & "" & summary
                End If
            Catch EX As Exception
                AppModule.FormatErrorMessage(_formId, EX, "", False)
            End Try
        End If
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub ResizeGridToFit(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim formLeft, formTop, formWidth, formHeight As Integer
        Dim totalWidth, lastColumn As Integer
        ' DoubleBuffered is a protected Control property, so it is set through reflection with
        ' NonPublic and Instance flags to cut repaint flicker.
        ItemGrid.GetType().InvokeMember("DoubleBuffered",
                 BindingFlags.SetProperty Or
                 BindingFlags.NonPublic Or
                 BindingFlags.Instance,
                 Nothing,
                 ItemGrid,
                 New Object() {True})

        ' Must run before the CurrentState comparisons below and before LoadData.
        Criteria = ExcelExportHelper.ReportConfigs(TableName).Options
        Dim record As TypedDataRow = ExcelExportHelper.ReportConfigs(TableName).Config.FindRecordByColumn(_tableName, SortOrder)
        Me.Text = _captionText & "" & AppModule.DefaultCaption
        If Not _isLoaded Then
            InitializeToolStrip()
        End If
        ' Since the field has a Handles clause, assigning a new BindingSource moves
        ' OnBindingComplete onto the new instance.
        ItemBindingSource = New BindingSource()
        ItemBindingSource.DataSource = _dataView
        _isDataBound = (CurrentState = Criteria._c1 OrElse CurrentState = Criteria._q1 OrElse CurrentState = Criteria._us OrElse CurrentState = Criteria._pb OrElse CurrentState = Criteria._Su OrElse CurrentState = Criteria.SupplierColumn)
        FilterStrip.Visible = _isDataBound
        LoadData()
        ' CInt throws if a stored bounds field is not numeric, aborting the rest of the load.
        formLeft = CInt(record(""))
        formTop = CInt(record(""))
        formWidth = CInt(record(""))
        formHeight = CInt(record(""))

        ' A stored position of 0,0 centres the window: on a 1920-wide screen an 800-wide form gets
        ' left 560.
        If formLeft = 0 And formTop = 0 Then
            formLeft = CInt((Screen.PrimaryScreen.Bounds.Width - formWidth) / 2)
            formTop = CInt((Screen.PrimaryScreen.Bounds.Height - formHeight) / 2)
        End If

        ' Size is recomputed only when a ratio is not 100 and no saved setting exists for this
        ' table and sort order.
        If AppModule.ScaleFactor <> 100 OrElse AppModule.OpacityRatio <> 100 Then
            If GetSetting(AppModule.DefaultCaption, "", "" & _tableName & "" & SortOrder, "") = "" Then
                IsReadOnly = True
                ItemGrid.AutoResizeColumns()
                totalWidth = 0
                lastColumn = ItemGrid.ColumnCount - 1
                For columnIndex As Integer = 0 To lastColumn
                    Dim column As DataGridViewColumn = ItemGrid.Columns(columnIndex)
                    If column.Visible Then
                        totalWidth += column.Width
                    End If
                Next
                ' Width is grid left plus visible column widths plus three row-header widths: 10 +
                ' 600 + 3×40 gives 730.
                formWidth = ItemGrid.Left + totalWidth + ItemGrid.RowHeadersWidth * 2 + ItemGrid.RowHeadersWidth
                ' Height is scaled by the ratio as a percentage: 500 at 120 becomes 600.
                formHeight = CInt(formHeight * AppModule.OpacityRatio / 100)
                ' Both sizes are clamped to the working area before centring in it.
                If formWidth > Screen.PrimaryScreen.WorkingArea.Width Then
                    formWidth = Screen.PrimaryScreen.WorkingArea.Width
                End If
                If formHeight > Screen.PrimaryScreen.WorkingArea.Height Then
                    formHeight = Screen.PrimaryScreen.WorkingArea.Height
                End If
                formLeft = CInt((Screen.PrimaryScreen.WorkingArea.Width - formWidth) / 2)
                formTop = CInt((Screen.PrimaryScreen.WorkingArea.Height - formHeight) / 2)
            End If
        End If

        ' With OrElse the window is placed unless all four values are negative; a form reaching
        ' past the screen edge, such as left 1500 and width 600 on a 1920 screen, is maximized
        ' instead.
        If formLeft >= 0 OrElse formTop >= 0 OrElse formLeft + formWidth >= 0 OrElse formTop + formHeight >= 0 Then
            If formWidth + formLeft > Screen.PrimaryScreen.Bounds.Width OrElse formHeight + formTop > Screen.PrimaryScreen.Bounds.Height Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Bounds = New Rectangle(formLeft, formTop, formWidth, formHeight)
            End If
        Else
            Me.WindowState = FormWindowState.Maximized
        End If

        If Not _isLoaded Then
            SelectionHelpLabel.Visible = False
            GridSummaryView.Visible = True
            AddItemButton.Visible = False
            ClearItemButton.Visible = False
            SummaryLabel.Text = ""
            Me.Activate()
        Else
            CommandStrip.Visible = False
            SelectionHelpLabel.Visible = True
            GridSummaryView.Visible = False
            ' Multi-selection and the add and clear buttons exist only when filtering.
            ItemGrid.MultiSelect = _isFiltering
            SelectionHelpLabel.Text = "" & Resources2.TextResource11
            If _isFiltering Then
                SelectionHelpLabel.Text = "" & Resources2.TextResource11 & "" & Resources2.TextResource08
            End If
            SummaryLabel.Text = ""
            AddItemButton.Visible = _isFiltering
            ClearItemButton.Visible = _isFiltering
        End If

        LoadLayoutValues()

        ' Each of these four states gets exactly one row-paint handler; other states paint rows
        ' unchanged.
        If CurrentState = Criteria._c1 Then
            AddHandler ItemGrid.RowPrePaint, AddressOf ColorRowByStatus
        ElseIf CurrentState = Criteria._us Then
            AddHandler ItemGrid.RowPrePaint, AddressOf ColorRowByPriority
        ElseIf CurrentState = Criteria._q1 Then
            AddHandler ItemGrid.RowPrePaint, AddressOf ColorRowByCategory
        ElseIf CurrentState = Criteria._pb Then
            AddHandler ItemGrid.RowPrePaint, AddressOf ColorRowByState
        End If

        ' Columns are fitted only in browse mode, where the summary grid is shown.
        If GridSummaryView.Visible Then
            GridSummaryView.AutoResizeColumns()
        End If
    End Sub

End Class
