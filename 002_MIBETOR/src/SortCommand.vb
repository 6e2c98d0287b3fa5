' Lets the user choose one of several table categories in a combo box and view, add, edit or
' delete that table's entries in a read-only grid. The constructor builds two parallel lists,
' display labels and table IDs, from the report configuration of the given tab. The load handler
' fills the combo from those lists and selects the position whose ID matches the starting ID. A
' new selection replaces _Nid and reloads the grid, and every Add, Edit and Delete button goes
' through RunRowAction and then reloads the grid. Option Compare Text makes string comparisons in
' this file case-insensitive.
Option Compare Text

Partial Friend Class SortCommand

    Private _nGAddinIID As Integer

    Private _tabName As String

    Private _Nid As Integer
    ''' <summary>
    ''' _ItemsIID and _IDs are kept in step, so entry i of one belongs to entry i of the other; a
    ''' label may appear twice, and only its position identifies the table.
    ''' </summary>
    Private _ItemsIID As List(Of String)
    Private _IDs As List(Of Integer)

    Public Sub New(ByVal nGaddInIID As Integer, ByVal tabName As String, _
                    ByVal nid As Integer)
        InitializeComponent()
        _nGAddinIID = nGaddInIID
        _tabName = tabName
        _Nid = nid


        ' The tab name is used as a key into ReportConfigs, and the Options object it holds
        ' supplies the IDs added below.
        Dim oNeedHandler As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(_tabName)


        Dim CT As ColumnMetadataImporter = oNeedHandler.Options

        _ItemsIID = New List(Of String)
        _IDs = New List(Of Integer)

        _ItemsIID.Add("Story")
        _IDs.Add(CT._c1)
        _ItemsIID.Add("Time Frames")
        _IDs.Add(CT._31)
        _ItemsIID.Add("Measures")
        _IDs.Add(CT._us)
        _ItemsIID.Add("Scorecards")
        _IDs.Add(CT._q1)
        _ItemsIID.Add("SmartViews")
        _IDs.Add(CT._IS)

        ' The extra categories are appended only when the sheet for slot 8 or slot 9 has resolved,
        ' so how many combo entries there are depends on the configuration; they are appended
        ' last, which keeps the indices of the first five fixed.
        If oNeedHandler.GetSlot(8).ResolvedSheet IsNot Nothing Then
            _ItemsIID.Add("Dimensions")
            _IDs.Add(CT._pb)
            _ItemsIID.Add("Reports")
            _IDs.Add(CT._qA)
        End If

        If oNeedHandler.GetSlot(9).ResolvedSheet IsNot Nothing Then
            _ItemsIID.Add("Publish Books")
            _IDs.Add(CT._Su)
            _ItemsIID.Add("HC")
            _IDs.Add(CT.CounterColumn)
            _ItemsIID.Add("Dashboards Pages")
            _IDs.Add(CT.SupplierColumn)
            _ItemsIID.Add("Reports")
            _IDs.Add(CT._88)
        End If
    End Sub


    Private Sub SortCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim iMax As Integer

        TableCombo.Select()
        TableCombo.Items.Clear()
        ' Items are added in list order so that combo index i always refers to _IDs(i).
        For i = 0 To _ItemsIID.Count - 1
            TableCombo.Items.Add(_ItemsIID.Item(i))
        Next i

        iMax = _IDs.Count - 1

        ' Selects the first position whose ID equals _Nid; if no ID matches, the combo stays
        ' unselected and the grid stays empty until the user chooses one. Setting SelectedIndex
        ' may raise SelectedIndexChanged, which loads only while the form is visible.
        For i = 0 To iMax
            If _IDs.Item(i) = _Nid Then
                TableCombo.SelectedIndex = i
                Exit For
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the current _Nid while keeping the user's place: it records the
    ''' current row and the first visible row, clears the rows, adds one row per custom column name,
    ''' then restores both positions where they still exist.
    ''' </summary>
    Private Sub LoadTableItems()
        Dim CT As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_tabName).Options

        Dim items() As String
        items = CT.GetCustomColumns(_Nid)
        Dim iRow As Integer = -1
        Dim iScc As Integer = -1

        If DataGrid.FirstDisplayedCell IsNot Nothing Then
            iRow = DataGrid.CurrentRow.Index
            iScc = DataGrid.FirstDisplayedCell.RowIndex
        End If

        DataGrid.Rows.Clear()
        ' The columns are set up only on the first call; later calls reuse them and replace only
        ' the rows.
        If DataGrid.Columns.Count = 0 Then
            With DataGrid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .ReadOnly = True
                .BackgroundColor = Color.White
                .ScrollBars = ScrollBars.Both
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ColumnCount = 5
                With .Columns(0)
                    .Name = "ItemName"
                    .HeaderText = "Item"
                    .Width = 200
                    .ReadOnly = True
                End With
                With .Columns(1)
                    .Name = "ItemDetail1"
                    .HeaderText = "Detail 1"
                    .Width = 150
                    .ReadOnly = True
                End With
                With .Columns(2)
                    .Name = "ItemDetail2"
                    .HeaderText = "Detail 2"
                    .Width = 150
                    .ReadOnly = True
                End With
                With .Columns(3)
                    .Name = "ItemDetail3"
                    .HeaderText = "Detail 3"
                    .Width = 150
                    .ReadOnly = True
                End With
                With .Columns(4)
                    .Name = "Notes"
                    .HeaderText = "Notes"
                    .Width = 100
                    .ReadOnly = True
                End With
            End With
            DataGrid.AutoResizeColumnHeadersHeight()
        End If

        ' With no items the grid stays empty, and the saved positions are discarded.
        If items Is Nothing Then Exit Sub

        ' Four values are filled per row, so the fifth column, Notes, stays blank.
        Dim row(3) As String

        ' The bounds are converted to Short, so an array whose bounds go beyond 32767 raises an
        ' overflow error here.
        For i As Short = CShort(LBound(items)) To CShort(UBound(items))
            row(0) = items(i)
            row(1) = CT.GetSqlType(_Nid, items(i))
            row(2) = CT.GetDefaultValue(_Nid, items(i))
            row(3) = CT.GetCaption(_Nid, items(i))
            DataGrid.Rows.Add(row)
        Next i

        If iScc = -1 Then Exit Sub

        ' Example: if row 12 was at the top and a delete leaves 12 rows (indices 0 to 11), the
        ' scroll position is not restored.
        If DataGrid.Rows.Count - 1 >= iScc Then
            DataGrid.FirstDisplayedCell = DataGrid.Rows(iScc).Cells(0)
        End If

        ' If the current row was the last one and it was deleted, its old index is now past the
        ' end, so no row is reselected.
        If iRow > DataGrid.Rows.Count - 1 Then Exit Sub

        DataGrid.CurrentCell = DataGrid.Rows(iRow).Cells(0)

    End Sub

    Private Sub TableCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableCombo.SelectedIndexChanged
        If Me.Visible = True Then

            ' An index of -1 means nothing is selected, for example while the items are being
            ' cleared.
            If TableCombo.SelectedIndex < 0 Then Exit Sub

            _Nid = _IDs.Item(TableCombo.SelectedIndex)
            LoadTableItems()

        End If
    End Sub

    ''' <summary>
    ''' Performs one grid action on table Nid: add and edit are handed to FieldEditorForm, and
    ''' delete asks for confirmation and then applies the change through the tab's Options. It does
    ''' not refresh the grid; the button handlers reload it afterwards.
    ''' </summary>
    Public Sub RunRowAction(ByVal action As AppConstants.EditAction, ByVal tabName As String _
                        , ByVal Nid As Integer, ByVal odGrid As DataGridView)

        Select Case action

            Case AppConstants.EditAction._AI
                '-----------------------------------------------------------------------------------
                '
                ' Add a new table entry
                '
                '-----------------------------------------------------------------------------------
                Dim oNeedAdd As New FieldEditorForm
                If Not oNeedAdd.NewColumn(_nGAddinIID, tabName, Nid) Then
                    Exit Sub
                End If


            Case AppConstants.EditAction._LF
                '-----------------------------------------------------------------------------------
                '
                ' Edit the selected table entry
                '
                '-----------------------------------------------------------------------------------
                If odGrid.CurrentRow Is Nothing Then Exit Sub

                Dim oNeedEdit As New FieldEditorForm
                If Not oNeedEdit.EditColumn(_nGAddinIID, tabName, Nid, odGrid) Then Exit Sub

            Case AppConstants.EditAction._TP
                '-----------------------------------------------------------------------------------
                '
                ' Delete the selected table entry
                '
                '-----------------------------------------------------------------------------------
                If odGrid.CurrentRow Is Nothing Then Exit Sub

                ' Choosing Cancel leaves the entry untouched; only OK goes on to the delete.
                If AppModule.ShowMessage(CStr("Are you sure you want to delete the table entry -- " & odGrid.CurrentRow.Cells("itemName").Value & "?" & vbCrLf & vbCrLf & "This action cannot be undone."), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.Cancel Then Exit Sub

                Dim name As String = ExcelExportHelper.ReportConfigs(tabName).Options.GetTableNameAt(Nid)
                Dim currVal As String = CStr(odGrid.CurrentRow.Cells("ItemName").Value)

                ' Only the action, table name and entry name matter for a delete; the remaining
                ' arguments are passed as empty strings and zeros.
                Dim ent As String = ExcelExportHelper.ReportConfigs(tabName).Options.ApplyColumnChange(AppConstants.EditAction._TP _
                                                              , name _
                                                              , currVal, "", 0, 0, "", "", "", 0, "")
                ' A non-empty return value is treated as a message and shown as a warning.
                If ent <> "" Then

                    AppModule.ShowMessage(ent, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)

                End If

            Case Else
        End Select
    End Sub


    Private Sub AddButton_Click(sender As System.Object, e As System.EventArgs) Handles AddButton.Click
        ' The grid is reloaded whether or not the action succeeded or was cancelled, so it always
        ' matches the stored data.
        RunRowAction(AppConstants.EditAction._AI, _tabName, _Nid, DataGrid)
        LoadTableItems()
    End Sub

    Private Sub EditButton_Click(sender As System.Object, e As System.EventArgs) Handles EditButton.Click
        RunRowAction(AppConstants.EditAction._LF, _tabName, _Nid, DataGrid)
        LoadTableItems()
    End Sub

    Private Sub DeleteButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click
        RunRowAction(AppConstants.EditAction._TP, _tabName, _Nid, DataGrid)
        LoadTableItems()
    End Sub
    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click

        Me.Close()
    End Sub

    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click
        ExcelExportHelper.ReportError(_nGAddinIID, "Managing Supported Tables")
    End Sub

    Private Sub DataGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellDoubleClick
        ' Double-clicking a column header gives RowIndex -1 and is ignored.
        If e.RowIndex = -1 Then Exit Sub
        If DataGrid.CurrentRow Is Nothing Then Exit Sub
        ' Uses the Edit button path, so a double-click edits the entry and reloads the grid the
        ' same way.
        EditButton_Click(Nothing, Nothing)
    End Sub

    Private Sub AdvancedButton_Click(sender As Object, e As System.EventArgs) Handles AdvancedButton.Click
        ' The Using block disposes the modal dialog once it closes.
        Using oBackup As New BackupForm(_nGAddinIID, _tabName, _Nid)
            oBackup.ShowDialog()
        End Using
    End Sub

End Class
