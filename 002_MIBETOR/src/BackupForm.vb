' Shows the custom columns of one lookup table from a workbook's report configuration, with each
' column's SQL type and alignment, and lets the user edit one column or export the workbook. The
' constructor builds three parallel lists of captions, table IDs and comma-separated column lists,
' and a shared index ties each combo entry to its table. The Load handler reads the options object
' into _tableType, builds the grid, fills the combo and preselects a table. Choosing an entry
' reloads the grid through LoadTableColumns. Editing goes through the field editor and then
' refreshes only the edited row.
Option Compare Text

Partial Friend Class BackupForm

    Private _workbookKey As String
    ''' <summary>
    ''' Starts as the ID passed to the constructor and is replaced whenever the combo selection
    ''' changes; IsKnownColumn looks it up in _tableIds.
    ''' </summary>
    Private _tableId As Integer '---the ID of the table with which to filter the datagrid
    Private _sectionIndex As Integer
    ''' <summary>
    ''' _tableCaptions, _tableIds and _tableColumns are parallel: entry i of each describes the same
    ''' combo item, so they are always appended together.
    ''' </summary>
    Private _tableCaptions As List(Of String)
    Private _tableIds As List(Of Integer)
    Private _tableColumns As List(Of String)
    ''' <summary>
    ''' Set in Load rather than the constructor, and LoadTableColumns reads it, so grid loading
    ''' depends on Load having set it.
    ''' </summary>
    Private _tableType As ColumnMetadataImporter '---the table type object


    ''' <summary>
    ''' sectionIndex and workbookKey are kept for the export, help and editor calls; tableId names
    ''' the table to preselect in the combo once Load runs.
    ''' </summary>
    Public Sub New(ByVal sectionIndex As Integer, ByVal workbookKey As String, ByVal tableId As Integer)
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _sectionIndex = sectionIndex
        _workbookKey = workbookKey
        _tableId = tableId
        ' The table list comes from the same report config that Load later reads into _tableType.
        With ExcelExportHelper.ReportConfigs(_workbookKey)
            Dim xlType As ColumnMetadataImporter
            xlType = .Options

            _tableCaptions = New List(Of String)
            _tableIds = New List(Of Integer)
            _tableColumns = New List(Of String)

            ' The five lookup tables are listed in every case; the entries after them depend on
            ' which workbook slots have a resolved sheet.
            _tableCaptions.Add("Lookup Table 1")
            _tableIds.Add(xlType._c1)
            _tableColumns.Add("Column list 1")

            _tableCaptions.Add("Lookup Table 2")
            _tableIds.Add(xlType._31)
            _tableColumns.Add("Column list 2")

            _tableCaptions.Add("Lookup Table 3")
            _tableIds.Add(xlType._us)
            _tableColumns.Add("Column list 3")

            _tableCaptions.Add("Lookup Table 4")
            _tableIds.Add(xlType._q1)
            _tableColumns.Add("Column list 4")

            _tableCaptions.Add("Lookup Table 5")
            _tableIds.Add(xlType._IS)
            _tableColumns.Add("Column list 5")

            ' When slot 8 has a resolved sheet, two more entries are appended at combo positions 5
            ' and 6.
            If .GetSlot(8).ResolvedSheet IsNot Nothing Then
                _tableCaptions.Add("Active Element Entries")
                _tableIds.Add(xlType._pb)
                _tableColumns.Add("Column list 6")

                _tableCaptions.Add("Recurring Element Entries")
                _tableIds.Add(xlType._qA)
                _tableColumns.Add("Column list 5")
            End If

            ' Entries for slot 9 follow those for slot 8, so their positions shift by two when
            ' slot 8 is absent; e.g. Pivot Table is index 7 with both slots and index 5 without
            ' slot 8.
            If .GetSlot(9).ResolvedSheet IsNot Nothing Then
                _tableCaptions.Add("Pivot Table")
                _tableIds.Add(xlType._Su)
                _tableColumns.Add("Column list 8")

                _tableCaptions.Add("Lookup Table 9")
                _tableIds.Add(xlType.CounterColumn)
                _tableColumns.Add("Column list 5")

                _tableCaptions.Add("Lookup Table 10")
                _tableIds.Add(xlType.SupplierColumn)
                ' An empty column list makes IsKnownColumn return False for every field, so no
                ' column of this table is left out of the grid.
                _tableColumns.Add("")

                _tableCaptions.Add("Lookup Table 11")
                _tableIds.Add(xlType._88)
                _tableColumns.Add("Column list 11")
            End If

        End With

    End Sub

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdBackup.Click
        ' The export uses the section and workbook given to the constructor, whatever table is
        ' selected in the combo.
        ExcelExportHelper.ExportToWorkbook(_sectionIndex, _workbookKey)
    End Sub

    Private Sub BackupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim newColumn As DataGridViewTextBoxColumn
        Dim oS1 As Integer

        Me._cmdBackup.Select()
        Try
            ' Reads the same options object the constructor used for the table IDs.
            _tableType = ExcelExportHelper.ReportConfigs(_workbookKey).Options
        Catch ex As Exception
            AppModule.ShowMessage("The lookup table settings could not be read: " & ex.Message, vbInformation + vbOKOnly, AppModule.DefaultCaption)
            Me.Close()
        End Try

        ' Exit Sub keeps the grid and combo setup below from running without settings.
        If _tableType Is Nothing Then
            AppModule.ShowMessage("No lookup table settings were found for the active workbook.", vbInformation + vbOKOnly, AppModule.DefaultCaption)
            Me.Close()
            Exit Sub
        End If

        ' Custom storage mode only changes the label text; the rest of the form behaves the same.
        If _tableType.Mode = AppConstants.StorageMode.Custom Then
            Label1.Text = Label1.Text & " (custom fields)"
        End If

        '// NOW SET THE COLUMN HEADERS IN oDatagrid
        newColumn = New DataGridViewTextBoxColumn
        ' Column1 holds the field name, Column2 the SQL type and Column3 the alignment word;
        ' LoadTableColumns and cmdCustomEdit_Click find cells by these Name values, so renaming
        ' them breaks the row lookups.
        newColumn.HeaderText = "Column 1"
        newColumn.MinimumWidth = 150
        newColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        newColumn.ValueType = GetType(String)
        newColumn.Name = "Column1"
        _oDatagrid.Columns.Add(newColumn)

        newColumn = New DataGridViewTextBoxColumn
        newColumn.HeaderText = "Column 2"
        newColumn.MinimumWidth = 150
        newColumn.ValueType = GetType(String)
        newColumn.Name = "Column2"
        _oDatagrid.Columns.Add(newColumn)

        newColumn = New DataGridViewTextBoxColumn
        newColumn.HeaderText = "Column 3"
        newColumn.MinimumWidth = 150
        newColumn.ValueType = GetType(String)
        newColumn.Name = "Column3"
        _oDatagrid.Columns.Add(newColumn)

        ' The grid is display-only, and changes go through the field editor instead.
        _oDatagrid.AllowUserToAddRows = False
        _oDatagrid.AllowUserToDeleteRows = False
        _oDatagrid.AllowUserToOrderColumns = False
        _oDatagrid.AutoResizeColumnHeadersHeight()
        _oDatagrid.AllowUserToResizeColumns = True
        _oDatagrid.ReadOnly = True

        ' Items are added in list order, so SelectedIndex doubles as the index into _tableIds and
        ' _tableColumns.
        _cboTables.Items.Clear()
        For oS1 = 0 To _tableCaptions.Count - 1
            _cboTables.Items.Add(_tableCaptions(oS1))
        Next

        ' Preselects the entry whose ID matches the constructor's tableId; if several match, the
        ' last one wins, and if none matches, no entry is selected.
        For oS1 = 0 To _tableIds.Count - 1
            If _tableIds(oS1) = _tableId Then _cboTables.SelectedIndex = oS1
        Next

    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cboTables.SelectedIndexChanged
        ' Selection changes made while the form is hidden do not reload the grid.
        If Me.Visible = True Then
            If _cboTables.SelectedIndex < 0 Then Exit Sub
            ' The selected position maps straight to a table ID because the combo and _tableIds
            ' share the same order.
            _tableId = _tableIds(_cboTables.SelectedIndex)
            LoadTableColumns("")

        End If
    End Sub

    ''' <summary>
    ''' With no name, clears the grid and adds one row for each custom column of _tableId, skipping
    ''' those in the table's fixed column list; with a name, it refreshes the SQL type and alignment
    ''' of the matching existing row and adds nothing.
    ''' </summary>
    Private Sub LoadTableColumns(Optional ByVal columnName As String = "")

        Dim tableName As String = _tableType.GetTableNameAt(_tableId)
        Dim columnNames() As String
        Dim fieldName As String
        Dim description As String
        Dim columnIndex As Integer
        Dim alignment As DataGridViewContentAlignment
        Dim alignmentText As String
        Dim gridRow As DataGridViewRow
        Dim oS1 As Integer
        Dim rowIndex As Integer

        If columnName <> "" Then
            ReDim columnNames(0)
            columnNames(0) = columnName
        Else
            If _oDatagrid.Rows.Count > 0 Then _oDatagrid.Rows.Clear()
            ' The loop below uses UBound, so this call needs to return an array rather than
            ' Nothing.
            columnNames = _tableType.GetCustomColumns(_tableId)
        End If

        For oS1 = 0 To UBound(columnNames)
            fieldName = columnNames(oS1)
            If columnName = "" Then
                '// COLUMNS ALREADY LISTED FOR THIS TABLE ARE LEFT OUT
                If IsKnownColumn(fieldName) Then Continue For
            End If

            ' The field index found from the table name and field name keys both the SQL type
            ' lookup and the alignment lookup.
            columnIndex = _tableType.GetFieldIndex(tableName, fieldName)
            description = _tableType.GetSqlType(tableName, columnIndex)
            alignmentText = ""
            ' The stored value is cast straight to the grid enum; anything other than the three
            ' middle alignments leaves alignmentText empty, so Column3 shows blank.
            alignment = CType(_tableType.GetColumnAlignment(tableName, columnIndex), DataGridViewContentAlignment)
            Select Case alignment
                Case DataGridViewContentAlignment.MiddleLeft
                    alignmentText = "Left"
                Case DataGridViewContentAlignment.MiddleCenter
                    alignmentText = "Centre"
                Case DataGridViewContentAlignment.MiddleRight
                    alignmentText = "Right"
            End Select

            If columnName = "" Then
                _oDatagrid.Rows.Add(fieldName, description, alignmentText)
            Else
                '// UPDATE THE EXISTING LINE OF THE EDITED COLUMN
                For rowIndex = 0 To _oDatagrid.Rows.Count - 1
                    gridRow = _oDatagrid.Rows(rowIndex)
                    If StrComp(fieldName, CStr(gridRow.Cells("Column1").Value), CompareMethod.Text) = 0 Then
                        gridRow.Cells("Column2").Value = _tableType.GetSqlType(tableName, columnIndex)
                        gridRow.Cells("Column3").Value = alignmentText
                        Exit For
                    End If
                    gridRow = Nothing
                Next
            End If
        Next

    End Sub


    ''' <summary>
    ''' Finds the position of _tableId in _tableIds, splits that entry of _tableColumns on commas
    ''' and compares each trimmed part to fieldName ignoring case; e.g. with the list "ID, Name",
    ''' the field "name" returns True.
    ''' </summary>
    Private Function IsKnownColumn(ByVal fieldName As String) As Boolean
        '// CHECK WHETHER THE FIELD IS ONE OF THE COLUMNS LISTED FOR THE SELECTED TABLE.
        Dim lastIndex As Integer = _tableIds.Count - 1
        Dim tableIndex As Integer
        For tableIndex = 0 To lastIndex
            If _tableId = _tableIds(tableIndex) Then Exit For
        Next

        If _tableColumns(tableIndex) <> "" Then
            Dim vlHeaders() As String
            vlHeaders = Split(_tableColumns(tableIndex), ",", -1, CompareMethod.Text)
            Dim gfck As Integer
            For gfck = 0 To vlHeaders.Length - 1
                If StrComp(fieldName, vlHeaders(gfck).Trim(), CompareMethod.Text) = 0 Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If

    End Function


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdHelp.Click
        ' Passes a fixed topic key together with the section index.
        ExcelExportHelper.ReportError(_sectionIndex, "TableFilterHelp")
    End Sub

    Private Sub oDatagrid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _oDatagrid.CellDoubleClick
        ' RowIndex -1 is the header row, so header double-clicks do nothing; other double-clicks
        ' act like the edit button.
        If e.RowIndex <> -1 Then
            If Me._oDatagrid.CurrentRow Is Nothing Then
                Exit Sub
            End If
            cmdCustomEdit_Click(Nothing, Nothing)
        End If


    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog.
    ''' </summary>
    Private Sub oDatagrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles _oDatagrid.DataError
    End Sub

    Private Sub cmdCustomEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmdCustomEdit.Click
        If _oDatagrid.CurrentRow IsNot Nothing Then
            Dim editor As New FieldPropertiesForm
            ' The editor receives the grid itself; when it returns False, the row is not
            ' refreshed.
            If Not editor.ShowFieldEditor(_sectionIndex, _workbookKey, _tableId, _oDatagrid) Then Exit Sub
            ' Passing the edited row's name refreshes only that row, so the rest of the grid and
            ' its order stay as they are.
            LoadTableColumns(CStr(_oDatagrid.CurrentRow.Cells("Column1").Value))
        End If
    End Sub
End Class
