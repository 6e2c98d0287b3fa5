' Lets a user view and edit the special prices of one customer row, one price per unit level,
' stored in tblSpecialPrice over an OleDb connection taken from the report configuration chosen by
' the config key. Load opens that connection if needed and remembers whether it was already open.
' It then calls LoadGrid, which reads the saved layout from an XML file, creates the table when it
' is missing, fills a TypedDataTable for this vendor ID and binds the grid to its DefaultView.
' Entering a row copies its cells into the edit boxes. Save and Remove write to the database with
' positional parameters and then patch the current grid row in place instead of reloading it. The
' filter bar sets RowFilter on the same view, and FormClosing saves the layout before disposing
' the table.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml.Serialization

Partial Friend Class SpecialPriceForm

    Private Enum Choice
        Option0 = 0
        Option1 = 1
        Option2 = 2
        Option3 = 3
        Option4 = 4
        Option5 = 5
    End Enum

    ''' <summary>
    ''' Holds the Boolean "connector Mode equals StorageMode._MF" as text, set in Load by CStr.
    ''' Remove and LoadGrid turn it back with CBool, and LoadGrid passes it to FormatCellValue, so
    ''' Load must have set it before any of them run.
    ''' </summary>
    Private _storageModeFlag As String

    ''' <summary>
    ''' The connection comes from the configured connector and is shared by every command on this
    ''' form. FormClosing closes it only when Load was the one that opened it.
    ''' </summary>
    Private _connection As OleDbConnection

    '' was the connection already open?
    Private _wasConnectionOpen As Boolean

    ''' <summary>
    ''' Rows for the current vendor. The grid is bound to its DefaultView, so Sort and RowFilter act
    ''' on the view and not on the rows. FormClosing only saves the layout while this is not
    ''' Nothing.
    ''' </summary>
    Private _priceTable As TypedDataTable
    '-------------------------------------
    Private _formInfo As MIBETOR.TypeSpecialPriceFormInfo
    '' ------------------------
    Private _configKey As String
    '-------------------------
    Private _vendorRow As TypedDataRow

    ''' <summary>
    ''' Read from the CustomerID column of the passed row in Load. It is the key of every count,
    ''' insert, update and delete and of the grid query.
    ''' </summary>
    Private _vendorId As String
    Private _vendorName As String

    ''' <summary>
    ''' Set by LoadFormLayout to SpecialPrice.xml in the folder of the config file, and written back
    ''' by SaveFormLayout.
    ''' </summary>
    Private _settingsFile As String
    ''' <summary>
    ''' Base caption. FilterButton appends the active filter to it and Reset restores it.
    ''' </summary>
    Private _formTitle As String
    '-------------------------
    Private _searchOperators() As String

    Private _fieldCount As Integer

    ''' <summary>
    ''' Only stores its arguments around InitializeComponent. All database and layout work waits for
    ''' Load, which needs _configKey and _vendorRow to be set here first.
    ''' </summary>
    Public Sub New(ByVal fieldCount As Integer, ByVal configKey As String, ByVal vendorRow As TypedDataRow)
        MyBase.New()

        _fieldCount = fieldCount
        _configKey = configKey
        ' This call is required for windows form Designer
        InitializeComponent()
        ' The row is the customer's (CustomerForm stage 5); Load reads its ID and name.
        _vendorRow = vendorRow
    End Sub

    ''' <summary>
    ''' Has an event-handler signature so it can be attached to any control event. Closing raises
    ''' FormClosing, which saves the layout and releases the connection.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''
    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim unitLevel As String
        Dim sql As String

        ' Remove acts only on the selected row. An empty UnitLevel, or a DBNull SpecialPrice (the
        ' marker for a level without a saved price), ends the method before anything is deleted.
        If Not ItemsGrid.CurrentRow Is Nothing Then
            unitLevel = CStr(ItemsGrid.CurrentRow.Cells("UnitLevel").Value)

            If unitLevel = "" Then Exit Sub
            '-----------------------------------------
            If IsDBNull(ItemsGrid.CurrentRow.Cells("SpecialPrice").Value) Then
                AppModule.ShowMessage("Please select the Unit Level", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Exit Sub
            End If
            '----------------------------
            If Not CBool(_storageModeFlag) Then
                sql = "DELETE FROM [tblSpecialPrice] WHERE [VendorID] = ? AND [UnitLevel] = ?"
            Else
                sql = "DELETE FROM tblSpecialPrice WHERE VendorID = ? AND UnitLevel = ?"
            End If

            Try
                Dim command As New OleDbCommand(sql, _connection)
                command.Parameters.AddWithValue("@VendorID", _vendorId)
                command.Parameters.AddWithValue("@UnitLevel", unitLevel)
                command.ExecuteNonQuery()
            Catch ex As Exception
                ' On failure the SQL text is shown and the grid row is left as it was, so the grid
                ' still matches the database.
                AppModule.ShowMessage("Can not remove special price: " & sql & vbCrLf & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Exit Sub
            End Try
            '-----------------------------------------
            ' refresh the grid row
            With ItemsGrid.CurrentRow
                ' The row is cleared in place instead of being re-read. DBNull in SpecialPrice is
                ' what Remove itself and RowPrePaint test for "no special price".
                .Cells("SpecialPrice").Value = DBNull.Value
                .Cells("MinQuantity").Value = DBNull.Value
                .Cells("LastUpdatedDate").Value = DBNull.Value
                .Cells("WhoSetThePrice").Value = ""
                .Cells("Notes").Value = ""
            End With
            ' Called after each successful write, as Save also does, with the same False argument.
            ExcelExportHelper.RefreshListWindows(False)
        End If
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim specialPrice As Object
        Dim minQuantity As Object
        Dim whoSetThePrice As String
        Dim lastUpdated As Object
        Dim notes As String
        Dim unitLevel As String
        Dim sql As String
        Dim row As DataGridViewRow
        Dim isNew As Boolean = False

        ' A blank box counts as 0 and a non-numeric one stops the save with focus on that box. A
        ' value such as "12.5" stays text here and is converted by CDbl only when it is bound.
        specialPrice = Trim(SpecialPriceTextBox.Text)
        If specialPrice = "" Then
            specialPrice = 0
        ElseIf Not IsNumeric(specialPrice) Then
            AppModule.ShowMessage("Special price must be numeric", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            SpecialPriceTextBox.Focus()
            Exit Sub
        End If
        '-------------------------------------------------
        minQuantity = Trim(MinQuantityTextBox.Text)
        If minQuantity = "" Then
            minQuantity = 0
        ElseIf Not IsNumeric(minQuantity) Then
            AppModule.ShowMessage("Min quantity must be numeric", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            MinQuantityTextBox.Focus()
            Exit Sub
        End If
        '-------------------------------------------------
        whoSetThePrice = Trim(WhoSetThePriceTextBox.Text)
        notes = Trim(NotesTextBox.Text)
        ' Because specialPrice and minQuantity are Objects holding text or 0, the = 0 tests
        ' compare late-bound. A price of "0" with every other box blank is therefore refused just
        ' like an all-blank entry.
        If whoSetThePrice = "" And notes = "" And minQuantity = 0 And specialPrice = 0 Then
            AppModule.ShowMessage("Please input Special Price", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If
        '------------------------------------------------
        lastUpdated = Today
        row = ItemsGrid.CurrentRow
        If row Is Nothing Then Exit Sub
        ' ToString on a DBNull cell gives an empty string, so a row without a level is caught by
        ' the check that follows.
        unitLevel = row.Cells("UnitLevel").Value.ToString()
        If unitLevel = "" Then
            AppModule.ShowMessage("Please select the Unit Level", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If
        '---------------------------------------------------
        Try
            ' Save is an upsert. Counting the rows for this vendor and level decides between
            ' INSERT and UPDATE, so at most one row per vendor and level is created by this form.
            Dim countCommand As New OleDbCommand("SELECT COUNT(*) FROM tblSpecialPrice WHERE VendorID = ? AND UnitLevel = ?", _connection)
            countCommand.Parameters.AddWithValue("@VendorID", _vendorId)
            countCommand.Parameters.AddWithValue("@UnitLevel", unitLevel)
            ' A count of 0 (or less) selects INSERT; a count of 1 or more selects UPDATE.
            isNew = CInt(countCommand.ExecuteScalar()) <= 0
        Catch ex As Exception
            AppModule.ShowMessage("Can not read special price: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Exit Sub
        End Try

        If isNew Then
            sql = "INSERT INTO tblSpecialPrice (VendorID, UnitLevel, SpecialPrice, LastUpdatedDate, WhoSetThePrice, MinQuantity, Notes) VALUES (?, ?, ?, ?, ?, ?, ?)"
        Else
            sql = "UPDATE tblSpecialPrice SET SpecialPrice = ?, LastUpdatedDate = ?, WhoSetThePrice = ?, MinQuantity = ?, Notes = ?" & _
                " WHERE VendorID = ? AND UnitLevel = ?"
        End If

        Try
            Dim command As New OleDbCommand(sql, _connection)
            ' The parameter order copies the placeholder order. INSERT lists the key columns
            ' first, while UPDATE has its SET values first and the WHERE key last, so VendorID and
            ' UnitLevel are added at the end.
            If isNew Then
                command.Parameters.AddWithValue("@VendorID", _vendorId)
                command.Parameters.AddWithValue("@UnitLevel", unitLevel)
                command.Parameters.AddWithValue("@SpecialPrice", CDbl(specialPrice))
                command.Parameters.Add("@LastUpdatedDate", OleDbType.Date).Value = lastUpdated
                command.Parameters.AddWithValue("@WhoSetThePrice", whoSetThePrice)
                command.Parameters.AddWithValue("@MinQuantity", CDbl(minQuantity))
                command.Parameters.AddWithValue("@Notes", notes)
            Else
                command.Parameters.AddWithValue("@SpecialPrice", CDbl(specialPrice))
                command.Parameters.Add("@LastUpdatedDate", OleDbType.Date).Value = lastUpdated
                command.Parameters.AddWithValue("@WhoSetThePrice", whoSetThePrice)
                command.Parameters.AddWithValue("@MinQuantity", CDbl(minQuantity))
                command.Parameters.AddWithValue("@Notes", notes)
                command.Parameters.AddWithValue("@VendorID", _vendorId)
                command.Parameters.AddWithValue("@UnitLevel", unitLevel)
            End If
            ' Any affected count other than 1 is reported as a failure, for example 0 when the row
            ' was deleted between the count and the update. The grid row is then not changed.
            If command.ExecuteNonQuery() <> 1 Then
                AppModule.ShowMessage("Can not update special price", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Exit Sub
            End If
        Catch ex As Exception
            AppModule.ShowMessage("Can not update special price: " & ex.Message & vbCrLf & sql, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Exit Sub
        End Try
        '-----------------------------
        ' refresh the grid row
        Try
            ' The grid row gets the values as typed (text, or 0 for blank boxes), which the bound
            ' table converts to its column types. Any error here is ignored, so the date box and
            ' the refresh below still run.
            With row
                .Cells("SpecialPrice").Value = specialPrice
                .Cells("MinQuantity").Value = minQuantity
                .Cells("LastUpdatedDate").Value = lastUpdated
                .Cells("WhoSetThePrice").Value = whoSetThePrice
                .Cells("Notes").Value = notes
            End With
        Catch ex As Exception
        End Try

        ' Shows today's date as text in the current culture, matching the value just saved.
        LastUpdatedDateTextBox.Text = CStr(Today)
        ExcelExportHelper.RefreshListWindows(False)
    End Sub
    '
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButtonProperty.Click
        '' clear the filter
        _priceTable.DefaultView.RowFilter = ""
        ' Only the filter is removed; the current sort order of the view stays as it is.
        Me.Text = _formTitle
    End Sub
    ''
    Private Sub ItemsGrid_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemsGrid.RowEnter
        ' Copies the entered row into the edit boxes. ToString turns DBNull into an empty string,
        ' so a level without a special price shows blank boxes, which Save would treat as 0.
        Dim rowIndex As Integer = e.RowIndex
        '--------------------------------------------------
        SpecialPriceTextBox.Text = ItemsGrid.Rows(rowIndex).Cells("SpecialPrice").Value.ToString()
        '-------------------------------
        MinQuantityTextBox.Text = ItemsGrid.Rows(rowIndex).Cells("MinQuantity").Value.ToString()
        '-------------------------------
        WhoSetThePriceTextBox.Text = ItemsGrid.Rows(rowIndex).Cells("WhoSetThePrice").Value.ToString()
        LastUpdatedDateTextBox.Text = ItemsGrid.Rows(rowIndex).Cells("LastUpdatedDate").Value.ToString()
        NotesTextBox.Text = ItemsGrid.Rows(rowIndex).Cells("Notes").Value.ToString()
    End Sub
    ''
    Private Sub SpecialPriceForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Focus is placed before the connection work so it is set even if a later step fails.
        CustomerIdTextBoxProperty.Select()
        Dim connector As ColumnMetadataImporter
        Try
            '--------------------------------
            connector = ExcelExportHelper.ReportConfigs(_configKey).Options
            _connection = connector.Connection
            ' Tests the Open bit of State. Remembering it lets FormClosing leave open a connection
            ' that was already open before this form used it.
            _wasConnectionOpen = (_connection.State And ConnectionState.Open) = ConnectionState.Open
            If Not _wasConnectionOpen Then _connection.Open()
            _storageModeFlag = CStr(connector.Mode = AppConstants.StorageMode._MF)
            connector = Nothing
        Catch ex As Exception
            AppModule.ShowMessage("Can not connect to database: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Me.Close()
        End Try
        '------------------------------------------------------------------------------
        Try
            _formTitle = "Special Price"
            Me.Text = _formTitle
            ' The order of this array matters. The operator combo index selects from it in
            ' FilterButton and is saved as a number in DefaultSearchOption; for example, index 3
            ' always means ">=". Reordering it would change the meaning of defaults already saved.
            _searchOperators = New String(5) {}
            _searchOperators(0) = "="
            _searchOperators(1) = "<>"
            _searchOperators(2) = ">"
            _searchOperators(3) = ">="
            _searchOperators(4) = "<"
            _searchOperators(5) = "<="
            OperatorComboBoxProperty.Items.AddRange(_searchOperators)
            ' Reading the customer columns inside this Try means a missing or DBNull value is
            ' reported and the form is closed.
            Me._vendorId = CStr(_vendorRow("CustomerID"))
            Me._vendorName = CStr(_vendorRow("CustomerName"))
            '
            Me.CustomerIdTextBoxProperty.Text = _vendorId
            Me.CustomerNameTextBoxProperty.Text = _vendorName
            Me.CustomerIdTextBoxProperty.Enabled = False
            Me.CustomerNameTextBoxProperty.Enabled = False

            ' The grid is read-only with single full-row selection. All edits go through the text
            ' boxes and the Save and Remove buttons.
            With Me.ItemsGrid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ReadOnly = True
            End With
        Catch ex As Exception
            AppModule.ShowMessage("Can not load form: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Me.Close()
            Exit Sub
        End Try
        Try
            ' LoadGrid wraps its failures in new exceptions whose messages are shown here before
            ' closing.
            LoadGrid()
            Dim rowCount As Integer = ItemsGrid.Rows.Count
        Catch ex As Exception
            AppModule.ShowMessage("Can not load data: " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Me.Close()
        End Try
    End Sub
    ''
    Private Sub SpecialPriceForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' SaveFormLayout reads _priceTable.DefaultView.Sort, so the layout is saved only when the
        ' table was actually loaded.
        If Not _priceTable Is Nothing Then
            SaveFormLayout()
            _priceTable.Dispose()
            _priceTable = Nothing
        End If
        ' ------------------
        If Not _connection Is Nothing Then
            ' A connection that was open before Load stays open for its other users; only one this
            ' form opened is closed.
            If Not _wasConnectionOpen Then
                If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then _connection.Close()
            End If
            _connection = Nothing
        End If
    End Sub
    '
    Private Sub SaveFormLayout() '' save the form and grid settings

        Dim columnIndex As Short
        ' number of columns shown in the grid
        Dim columnCount As Short = CShort(ItemsGrid.Columns.Count)
        ' The column list is rebuilt from the current grid each time, so saved entries for columns
        ' that no longer exist are dropped.
        _formInfo.aColumnInfo = New MIBETOR.TypeSpecialPriceGridColumnInfo(ItemsGrid.Columns.Count - 1) {}
        Dim lastIndex As Short = columnCount - 1
        '-----------------------------
        _formInfo.Sort = _priceTable.DefaultView.Sort
        _formInfo.maxmized = (Me.WindowState = FormWindowState.Maximized)
        '----------------------------------------
        For columnIndex = 0 To lastIndex
            ' Caption is saved from the column Name, not from HeaderText, so LoadGrid restores the
            ' header as the column name.
            _formInfo.aColumnInfo(columnIndex).Caption = ItemsGrid.Columns(columnIndex).Name
            ' AddToRightMenu and AddToSearchBar are always written as True, so a saved entry with
            ' AddToSearchBar False does not survive the next save.
            _formInfo.aColumnInfo(columnIndex).AddToRightMenu = True
            _formInfo.aColumnInfo(columnIndex).DisplayIndex = ItemsGrid.Columns(columnIndex).DisplayIndex
            _formInfo.aColumnInfo(columnIndex).Name = ItemsGrid.Columns(columnIndex).Name
            _formInfo.aColumnInfo(columnIndex).Visible = ItemsGrid.Columns(columnIndex).Visible
            _formInfo.aColumnInfo(columnIndex).Width = ItemsGrid.Columns(columnIndex).Width
            _formInfo.aColumnInfo(columnIndex).Format = ItemsGrid.Columns(columnIndex).DefaultCellStyle.Format
            _formInfo.aColumnInfo(columnIndex).TextAlignment = ItemsGrid.Columns(columnIndex).DefaultCellStyle.Alignment
            _formInfo.aColumnInfo(columnIndex).AddToSearchBar = True
        Next
        _formInfo.FormWidth = Me.Width
        _formInfo.FormHeight = Me.Height
        '
        _formInfo.Left = Me.Location.X
        _formInfo.Top = Me.Location.Y
        '
        ' write the settings to the XML file
        Dim settingsStream As FileStream
        Try
            ' FileMode.Create replaces the whole file. A write or serialization error only shows a
            ' message and does not stop the form from closing.
            settingsStream = New FileStream(_settingsFile, FileMode.Create)
            Dim serializer As New XmlSerializer(GetType(MIBETOR.TypeSpecialPriceFormInfo))
            serializer.Serialize(settingsStream, _formInfo)
            settingsStream.Close()
        Catch ex As Exception
            AppModule.ShowMessage("Loi ghi du lieu :" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
        End Try
    End Sub

    Private Sub LoadFormLayout()

        Dim loaded As Boolean

        Dim separatorPosition As Integer
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(MIBETOR.TypeSpecialPriceFormInfo))

        ' For a config path of C:\Data\Report.cfg, InStrRev finds the last backslash at position
        ' 8. Left keeps C:\Data\ and the result is C:\Data\SpecialPrice.xml. With no backslash the
        ' position is 0 and only the bare file name remains.
        _settingsFile = CStr(ExcelExportHelper.ReportConfigs(_configKey).Config.FilePath)
        separatorPosition = InStrRev(_settingsFile, "\", -1, CompareMethod.Text)
        _settingsFile = Strings.Left(_settingsFile, separatorPosition) & "SpecialPrice.xml"
        loaded = False

        If My.Computer.FileSystem.FileExists(_settingsFile) Then
            Dim settingsStream As FileStream = New FileStream(_settingsFile, FileMode.Open)
            Try
                '  xml --> settings
                _formInfo = CType(serializer.Deserialize(settingsStream), MIBETOR.TypeSpecialPriceFormInfo)
                loaded = True
            Catch ex As Exception
                loaded = False
            Finally
                If Not settingsStream Is Nothing Then settingsStream.Close()
            End Try
        End If
        '
        If Not loaded Then
            ' the XML file could not be read, use default values
            With _formInfo
                ' The defaults hold templates that LoadGrid fills in: the type placeholders in the
                ' CREATE statement and {VendorID} in the query. When the file loads, these SQL
                ' strings come from the file instead.
                .SqlCreateTable = "CREATE TABLE tblSpecialPrice (VendorID {VendorIDType}, UnitLevel {UnitLevelType}, SpecialPrice DOUBLE, MinQuantity DOUBLE, LastUpdatedDate DATETIME, WhoSetThePrice VARCHAR(50), Notes MEMO)"
                .SqlQuery = "SELECT * FROM tblSpecialPrice WHERE VendorID = {VendorID}"
                .DefaultSearchOption = ""
                .FormWidth = Me.Width
                .FormHeight = Me.Height
                .maxmized = False
                ' Centers the form on the primary screen. For example, a 1920-pixel-wide screen
                ' and an 800-pixel-wide form give Left = 560.
                .Left = CInt((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                .Top = CInt((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)
                .Sort = "UnitLevel"
                ' With no column info, LoadGrid skips restoring column settings and offers every
                ' column in the search bar.
                .aColumnInfo = Nothing
            End With
        End If
    End Sub
    ''
    Private Sub LoadGrid()
        Dim columnIndex As Short
        Dim infoIndex As Short
        Dim columnCount As Short
        Dim searchOption As Object
        Dim cancel As Boolean
        Dim sql As String
        Dim vendorIdSize As Integer
        Dim unitLevelSize As Integer
        Dim column As System.Windows.Forms.DataGridViewColumn
        Dim menuColumn As System.Windows.Forms.DataGridViewColumn
        Dim menuButton As ToolStripButton
        Dim hideFromSearch As Boolean
        '=================================
        LoadFormLayout()
        Dim connector As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_configKey).Options
        ' create the table when it does not exist yet
        Try
            ' The table is created only when TestQuery reports it missing. The key columns are
            ' sized from the source tables; for example, a maximum length of 20 gives VARCHAR(20).
            ' When the storage flag is True, MEMO is replaced by NTEXT.
            If Not connector.TestQuery("tblSpecialPrice") Then
                Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_configKey).Options
                vendorIdSize = importer.GetMaxLength("tblVendors", "VendorID")
                unitLevelSize = importer.GetMaxLength("tblUnitLevels", "UnitLevel")
                sql = _formInfo.SqlCreateTable
                sql = Replace(sql, "{VendorIDType}", "VARCHAR(" & CStr(vendorIdSize) & ")", 1, -1, CompareMethod.Text)
                sql = Replace(sql, "{UnitLevelType}", "VARCHAR(" & CStr(unitLevelSize) & ")", 1, -1, CompareMethod.Text)
                If CBool(_storageModeFlag) Then
                    sql = Replace(sql, "MEMO", "NTEXT", 1, -1, CompareMethod.Text)
                End If
                Dim createCommand As New OleDbCommand(sql, _connection)
                createCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' The message is wrapped so Load shows it as a table-creation failure and closes the
            ' form.
            Throw New Exception("Can not create table: " & ex.Message)
        End Try
        '------------------------------
        If _formInfo.maxmized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' Saved bounds are applied only when the form was not maximized, so a maximized form
            ' keeps its last normal size in the file.
            Me.SetBounds(_formInfo.Left, _formInfo.Top, _formInfo.FormWidth, _formInfo.FormHeight)
        End If
        '
        Try
            _priceTable = New TypedDataTable()
            ' The vendor ID, formatted by FormatCellValue with the storage flag, is written into
            ' the {VendorID} placeholder as SQL text. Replace with CompareMethod.Text matches the
            ' placeholder case-insensitively.
            Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(Replace(_formInfo.SqlQuery, "{VendorID}", ExcelExportHelper.FormatCellValue(_vendorId, 0, _storageModeFlag, False), 1, -1, CompareMethod.Text), _connection)
            ' AddWithKey also loads key information into the table's schema along with the rows.
            adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            adapter.Fill(_priceTable)
        Catch ex As Exception
            Throw New Exception("Can not load data: " & ex.Message)
        End Try

        ' Binding to DefaultView makes later Sort and RowFilter changes show in the grid at once.
        ItemsGrid.DataSource = _priceTable.DefaultView

        '*********************
        columnCount = CShort(ItemsGrid.Columns.Count)
        ItemsGrid.AllowUserToOrderColumns = True
        '------------
        ' apply the saved column settings
        If Not _formInfo.aColumnInfo Is Nothing Then
            ' Each grid column is matched to saved entries by name, ignoring case; if several
            ' entries match, the last one wins. A saved display index of 7 with only 6 columns is
            ' skipped and the column keeps its position.
            For columnIndex = 0 To columnCount - 1
                column = ItemsGrid.Columns(columnIndex)
                For infoIndex = 0 To UBound(_formInfo.aColumnInfo, 1)
                    If StrComp(_formInfo.aColumnInfo(infoIndex).Name, column.Name, CompareMethod.Text) = 0 Then
                        column.Visible = _formInfo.aColumnInfo(infoIndex).Visible
                        column.HeaderText = _formInfo.aColumnInfo(infoIndex).Caption
                        column.DefaultCellStyle.Format = _formInfo.aColumnInfo(infoIndex).Format
                        column.DefaultCellStyle.Alignment = CType(_formInfo.aColumnInfo(infoIndex).TextAlignment, DataGridViewContentAlignment)
                        column.Width = _formInfo.aColumnInfo(infoIndex).Width
                        ' only restore display indexes that still exist
                        If _formInfo.aColumnInfo(infoIndex).DisplayIndex < ItemsGrid.Columns.Count Then
                            column.DisplayIndex = _formInfo.aColumnInfo(infoIndex).DisplayIndex
                        End If
                    End If
                Next
                column = Nothing
            Next
        End If
        '-------------------------------------
        ' context menu to show or hide columns
        For columnIndex = 0 To ItemsGrid.Columns.Count - 1
            menuColumn = ItemsGrid.Columns(columnIndex)
            menuButton = New ToolStripButton(menuColumn.Name)
            ItemsMenu.Items.Add(menuButton)
            menuButton.Checked = menuColumn.Visible
            menuButton.Tag = menuColumn.Name
            AddHandler menuButton.Click, AddressOf HandleColumnToggleClick
            menuColumn = Nothing
        Next
        '-----------------------------------
        ' fields offered in the search bar
        FieldComboBoxProperty.Items.Clear()
        ' A column is offered in the search list unless a matching saved entry has AddToSearchBar
        ' False.
        For columnIndex = 0 To ItemsGrid.Columns.Count - 1
            hideFromSearch = False
            If Not _formInfo.aColumnInfo Is Nothing Then
                For infoIndex = 0 To _formInfo.aColumnInfo.Length - 1
                    If StrComp(_formInfo.aColumnInfo(infoIndex).Name, ItemsGrid.Columns(columnIndex).Name, CompareMethod.Text) = 0 Then
                        hideFromSearch = Not _formInfo.aColumnInfo(infoIndex).AddToSearchBar
                    End If
                Next
            End If
            If Not hideFromSearch Then
                FieldComboBoxProperty.Items.Add(ItemsGrid.Columns(columnIndex).Name)
            End If
        Next
        '---------------------------------------------
        If _formInfo.DefaultSearchOption <> "" Then
            ' A saved value of "Notes, 1" splits into "Notes" and "1", which selects the Notes
            ' field and the "<>" operator. The search value itself is never saved.
            searchOption = Split(_formInfo.DefaultSearchOption, ", ", -1, CompareMethod.Text)
            If IsArray(searchOption) Then
                If _priceTable.Columns.Contains(CStr(searchOption(0))) Then
                    FieldComboBoxProperty.Text = CStr(searchOption(0))
                    If IsNumeric(searchOption(1)) Then
                        OperatorComboBoxProperty.SelectedIndex = CShort(searchOption(1))
                    End If
                    ' Calls the validation handler directly with a new CancelEventArgs; the Cancel
                    ' value it sets is not read afterwards.
                    FieldComboBoxProperty_Validating(FieldComboBoxProperty, New System.ComponentModel.CancelEventArgs(cancel))
                End If
            End If
        End If
        '---------------------------------------
        If _formInfo.Sort <> "" Then
            ' The sort is applied after binding and after the column settings, so the grid shows
            ' the saved order at once.
            _priceTable.DefaultView.Sort = _formInfo.Sort
        End If
    End Sub
    ''
    Private Sub FieldComboBoxProperty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FieldComboBoxProperty.Validating
        ' Only a field of the list (or none) may be left in the box.
        If FieldComboBoxProperty.Text <> "" AndAlso FieldComboBoxProperty.Items.IndexOf(FieldComboBoxProperty.Text) < 0 Then
            ' Setting Cancel keeps focus in the combo until a listed field is chosen or the box is
            ' cleared.
            AppModule.ShowMessage("Unknown field: " & FieldComboBoxProperty.Text, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            e.Cancel = True
        End If
    End Sub
    ''
    Private Sub FilterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterButtonProperty.Click
        Dim fieldName As String = FieldComboBoxProperty.Text
        Dim value As String = Trim(SearchValueTextBoxProperty.Text)
        Dim filter As String

        ' A field, an operator and an existing column are all required; otherwise the current
        ' filter is left as it is.
        If fieldName = "" OrElse OperatorComboBoxProperty.SelectedIndex < 0 OrElse Not _priceTable.Columns.Contains(fieldName) Then Exit Sub
        ' The value is quoted by the kind of the column: dates in #, numbers as they are, text in
        ' quotes.
        Select Case GetColumnKind(fieldName)
            Case AppConstants.ColumnKind._XI
                If Not IsDate(value) Then Exit Sub
                value = "#" & CDate(value).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#"
            Case AppConstants.ColumnKind._laA
                If Not IsNumeric(value) Then Exit Sub
                value = CDec(value).ToString(Globalization.CultureInfo.InvariantCulture)
            Case Else
                value = "'" & Replace(value, "'", "''") & "'"
        End Select
        ' The operator index selects the symbol from _searchOperators, giving for example
        ' [SpecialPrice] >= 12.50. Brackets let field names contain spaces.
        filter = "[" & fieldName & "] " & _searchOperators(OperatorComboBoxProperty.SelectedIndex) & " " & value
        Try
            ' An expression the view rejects throws here and is shown. The title is then not
            ' changed.
            _priceTable.DefaultView.RowFilter = filter
            Me.Text = _formTitle & " - " & filter
        Catch ex As Exception
            AppModule.ShowMessage(ex.Message, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End Try
    End Sub
    ''
    Private Sub SetAsDefaultButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetAsDefaultButtonProperty.Click
        ' Kept as "Field, OperatorIndex", the form LoadGrid reads; SaveFormLayout writes it on
        ' closing.
        If FieldComboBoxProperty.Text = "" OrElse OperatorComboBoxProperty.SelectedIndex < 0 Then Exit Sub
        ' The operator index is stored, not its symbol. The value stays in memory until
        ' SaveFormLayout writes it when the form closes.
        _formInfo.DefaultSearchOption = FieldComboBoxProperty.Text & ", " & CStr(OperatorComboBoxProperty.SelectedIndex)
    End Sub
    ''
    Public Sub HandleColumnToggleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim button As ToolStripButton

        Try
            ' The check state is flipped by hand and then copied to the column's visibility. The
            ' column is looked up through the Tag object late-bound. Any error, such as a sender
            ' that is not a ToolStripButton, is ignored.
            button = CType(sender, ToolStripButton)
            button.Checked = Not button.Checked
            ItemsGrid.Columns(button.Tag).Visible = button.Checked
        Catch ex As Exception
        End Try
    End Sub
    ''############################################
    Private Function GetColumnKind(ByVal columnName As String) As AppConstants.ColumnKind
        Dim kind As AppConstants.ColumnKind
        ' Callers must pass an existing column name, as FilterButton checks with Contains first.
        Dim dataType As Type = _priceTable.Columns(columnName).DataType

        If dataType Is GetType(Date) Then
            kind = AppConstants.ColumnKind._XI
        ElseIf dataType Is GetType(Decimal) Or dataType Is GetType(Double) Or dataType Is GetType(Integer) Or dataType Is GetType(Short) Or dataType Is GetType(Byte) Then
            kind = AppConstants.ColumnKind._laA
        ElseIf dataType Is GetType(String) Then
            kind = AppConstants.ColumnKind._fS
        Else
            AppModule.ShowMessage("Unknown data type", MsgBoxStyle.Critical, AppModule.DefaultCaption)
            kind = AppConstants.ColumnKind._fS
        End If
        Return kind
    End Function
    ''#################################################################
    Private Sub ItemsGrid_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles ItemsGrid.RowPrePaint
        Dim row As DataGridViewRow

        Try
            row = ItemsGrid.Rows(e.RowIndex)
            ' rows with a special price are shown in blue
            If Not IsDBNull(row.Cells("SpecialPrice").Value) Then
                row.DefaultCellStyle.ForeColor = Color.Blue
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
