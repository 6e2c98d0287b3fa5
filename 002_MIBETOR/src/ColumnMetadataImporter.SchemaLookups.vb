Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Members the other parts call that no part declared: the save helper the open creates, the
''' table and column lookups, and the table indexes.
''' </summary>
Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' One adapter session per table; OpenConnection creates it and LoadRows saves through it.
    ''' </summary>
    Private _updater As DataSetUpdater

    ''' <summary>
    ''' The position of the named table in the data set, or -1 when the data set has no such table.
    ''' </summary>
    Public Function GetTableIndex(ByVal tableName As String) As Integer
        Return _dataSet.Tables.IndexOf(tableName)
    End Function

    ''' <summary>
    ''' The table given by index or by name, as GetTableNameAt and the data set resolve it.
    ''' </summary>
    Private Function ResolveTable(ByVal tableRef As Object) As TypedDataTable
        If IsNumeric(tableRef) Then
            Return CType(_dataSet.Tables(GetTableNameAt(CInt(tableRef))), TypedDataTable)
        End If
        Return CType(_dataSet.Tables(CStr(tableRef)), TypedDataTable)
    End Function

    ''' <summary>
    ''' The column given by name, or by ordinal when a number is passed; Nothing when the data set
    ''' has no such table or the table no such column.
    ''' </summary>
    Private Function FindColumn(ByVal tableRef As Object, ByVal columnRef As Object) As DataColumn
        Dim table As TypedDataTable = ResolveTable(tableRef)
        If table Is Nothing Then Return Nothing
        If TypeOf columnRef Is String Then
            If Not table.Columns.Contains(CStr(columnRef)) Then Return Nothing
            Return table.Columns(CStr(columnRef))
        End If
        If CInt(columnRef) < 0 OrElse CInt(columnRef) >= table.Columns.Count Then Return Nothing
        Return table.Columns(CInt(columnRef))
    End Function

    ''' <summary>
    ''' The name of the table's key column (the first column of its primary key).
    ''' </summary>
    Public Function GetKeyColumnName(ByVal tableRef As Object) As String
        Return ResolveTable(tableRef).PrimaryKey(0).ColumnName
    End Function

    ''' <summary>
    ''' The value kind ImportColumnMetadata stored for the column: 0 text, 1 date, 2 number; -1 when
    ''' the data set has no such table or the table no such column.
    ''' </summary>
    Public Function GetColumnKind(ByVal tableRef As Object, ByVal columnRef As Object) As Integer
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        If column Is Nothing Then Return -1
        Return CInt(column.ExtendedProperties(_dateColumn))
    End Function

    ''' <summary>
    ''' The number of columns of the table.
    ''' </summary>
    Public Function GetFieldCount(ByVal tableRef As Object) As Integer
        Return ResolveTable(tableRef).Columns.Count
    End Function

    ''' <summary>
    ''' The name of the table's column at the given position.
    ''' </summary>
    Public Function GetFieldName(ByVal tableRef As Object, ByVal position As Integer) As String
        Return ResolveTable(tableRef).Columns(position).ColumnName
    End Function

    ''' <summary>
    ''' The position of the named column in the table, or -1 when the table has no such column.
    ''' </summary>
    Public Function GetFieldIndex(ByVal tableRef As Object, ByVal columnName As String) As Integer
        Return ResolveTable(tableRef).Columns.IndexOf(columnName)
    End Function

    ''' <summary>
    ''' The value a new record starts with in the named column (the column's default, set for its
    ''' type by ImportColumnMetadata); an empty string when the column has none or the table has no
    ''' such column. What the third argument chose is not in the code; it changes nothing here.
    ''' </summary>
    Public Function GetColumnDefault(ByVal tableRef As Object, ByVal columnName As String, ByVal flag As Boolean) As Object
        Dim column As DataColumn = FindColumn(tableRef, columnName)
        If column Is Nothing OrElse IsDBNull(column.DefaultValue) Then Return ""
        Return column.DefaultValue
    End Function

    ''' <summary>
    ''' The table's user-defined columns: the list ImportColumnMetadata stores on the table of the
    ''' columns that are not among the table's standard columns (_columnMap); Nothing when there are none.
    ''' </summary>
    Public Function GetCustomColumns(ByVal tableRef As Object) As String()
        Return CType(ResolveTable(tableRef).ExtendedProperties(_indexColumns), String())
    End Function

    ''' <summary>
    ''' The names of all the table's columns, in column order.
    ''' </summary>
    Public Function GetFieldNames(ByVal tableRef As Object) As String()
        Dim table As TypedDataTable = ResolveTable(tableRef)
        Dim names(table.Columns.Count - 1) As String
        For index As Integer = 0 To table.Columns.Count - 1
            names(index) = table.Columns(index).ColumnName
        Next
        Return names
    End Function

    ''' <summary>
    ''' The column names the database listed for the table when its metadata was imported (the
    ''' array ImportColumnMetadata stores on the table, by column ordinal).
    ''' </summary>
    Public Function GetImportedColumnNames(ByVal tableRef As Object) As String()
        Return CType(ResolveTable(tableRef).ExtendedProperties(_keyColumns), String())
    End Function

    ''' <summary>
    ''' The most characters the column holds (its MaxLength), 0 when it has no limit or the data set
    ''' has no such table or column (0 is also what a text box takes as "no limit").
    ''' </summary>
    Public Function GetMaxLength(ByVal tableRef As Object, ByVal columnRef As Object) As Integer
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        If column Is Nothing Then Return 0
        Return Math.Max(column.MaxLength, 0)
    End Function

    ''' <summary>
    ''' The SQL type text ImportColumnMetadata stored for the column.
    ''' </summary>
    Public Function GetSqlType(ByVal tableRef As Object, ByVal columnRef As Object) As String
        Return CStr(FindColumn(tableRef, columnRef).ExtendedProperties(LabelColumn))
    End Function

    ''' <summary>
    ''' The column's caption (its name when the metadata gave it none); "" when there is no such column.
    ''' </summary>
    Public Function GetCaption(ByVal tableRef As Object, ByVal columnRef As Object) As String
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        If column Is Nothing Then Return ""
        Return column.Caption
    End Function

    ''' <summary>
    ''' The column's default value as text: the value ImportColumnMetadata stored under KeyName, which
    ''' FillRowValues gives new rows; "" when none.
    ''' </summary>
    Public Function GetDefaultValue(ByVal tableRef As Object, ByVal columnRef As Object) As String
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        If column Is Nothing OrElse Not column.ExtendedProperties.ContainsKey(KeyName) Then Return ""
        Return CStr(column.ExtendedProperties(KeyName))
    End Function

    ''' <summary>
    ''' The notes stored for the column (the description ImportColumnMetadata keeps under _captionKey); "" when none.
    ''' </summary>
    Public Function GetNotes(ByVal tableRef As Object, ByVal columnRef As Object) As String
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        If column Is Nothing OrElse Not column.ExtendedProperties.ContainsKey(_captionKey) Then Return ""
        Return CStr(column.ExtendedProperties(_captionKey))
    End Function

    ''' <summary>
    ''' The column's stored alignment (the position ApplyColumnChange saves, read back by
    ''' ImportColumnMetadata under _groupColumn): Excel's left, centre and right (-4131, -4108, -4152)
    ''' as the grid's MiddleLeft, MiddleCenter and MiddleRight; MiddleLeft for anything else.
    ''' </summary>
    Public Function GetColumnAlignment(ByVal tableRef As Object, ByVal columnRef As Object) As Integer
        Dim column As DataColumn = FindColumn(tableRef, columnRef)
        Dim position As Integer = 0
        If column IsNot Nothing AndAlso column.ExtendedProperties.ContainsKey(_groupColumn) Then position = CInt(column.ExtendedProperties(_groupColumn))
        Select Case position
            Case -4108
                Return DataGridViewContentAlignment.MiddleCenter
            Case -4152
                Return DataGridViewContentAlignment.MiddleRight
        End Select
        Return DataGridViewContentAlignment.MiddleLeft
    End Function

    ''' <summary>
    ''' The column names of the table as the database lists them, in column order.
    ''' </summary>
    Private Function GetTableColumns(ByVal tableName As String) As String()
        Dim schema As DataTable = _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, tableName})
        Dim rows As DataRow() = schema.Select("", "ORDINAL_POSITION")
        Dim names(rows.Length - 1) As String
        For index As Integer = 0 To rows.Length - 1
            names(index) = CStr(rows(index)("COLUMN_NAME"))
        Next
        Return names
    End Function

    ''' <summary>
    ''' After a column change: the table's schema and metadata again, then its rows.
    ''' </summary>
    Private Sub ReloadTable(ByVal tableName As String)
        LoadTableSchema(tableName)
        QueryView(tableName, "", "", True, True)
    End Sub

    ''' <summary>
    ''' Tells whether the named schema change is already in the database. The change the open asks
    ''' about, "主キー追加" (add the primary key), is in place when T_Comments has its key column C_ax.
    ''' </summary>
    Private Function IsMigrationApplied(ByVal name As String) As Boolean
        Select Case name
            Case "主キー追加"
                Return _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "T_Comments", "C_ax"}).Rows.Count > 0
        End Select
        Return False
    End Function

#Region "Table indexes"
    ' The table indexes the forms use, under the names each file gives them. Each returns one of the
    ' indexes OpenConnection takes (ColumnMetadataImporter.OpenAndSave.vb), chosen by what the code does with
    ' it: the six numbered record kinds are the tables of the document-number columns (customers,
    ' products, invoices, quotes, purchase orders, suppliers), the five lists with a default entry
    ' are the tables of the default columns (payment terms and customer categories are the defaults
    ' FillRowValues gives new invoices and customers), the customers' sales and the invoices are the
    ' tables RemoveRecord renames a customer in, products hold the stock TrySetValue books; the rest
    ' by the form that opens them. The database template (Database/schema.sql) has these tables.

    ' C_c, customers
    Public ReadOnly Property _c1 As Integer
        Get
            Return _recordCount
        End Get
    End Property
    Public ReadOnly Property CustomerColumn As Integer
        Get
            Return _recordCount
        End Get
    End Property

    ' C_d, the customers' sales / CustomerEditForm's table
    Public ReadOnly Property _31 As Integer
        Get
            Return ContextId
        End Get
    End Property
    Public ReadOnly Property TableId As Integer
        Get
            Return ContextId
        End Get
    End Property

    ' C_e, payment terms
    Public ReadOnly Property _vL As Integer
        Get
            Return FirstColumnIndex
        End Get
    End Property
    Public ReadOnly Property PaymentTypeColumn As Integer
        Get
            Return FirstColumnIndex
        End Get
    End Property

    ' C_f, invoices
    Public ReadOnly Property _q1 As Integer
        Get
            Return _firstColumn
        End Get
    End Property
    Public ReadOnly Property InvoiceColumn As Integer
        Get
            Return _firstColumn
        End Get
    End Property
    Public ReadOnly Property TargetTable As Integer
        Get
            Return _firstColumn
        End Get
    End Property

    ' C_ff
    Public ReadOnly Property _qA As Integer
        Get
            Return _batchId
        End Get
    End Property

    ' C_g, invoice lines
    Public ReadOnly Property _IS As Integer
        Get
            Return _batchIndex
        End Get
    End Property
    Public ReadOnly Property EntryKind As Integer
        Get
            Return _batchIndex
        End Get
    End Property
    Public ReadOnly Property DetailTable As Integer
        Get
            Return _batchIndex
        End Get
    End Property

    ' C_ax, product categories
    Public ReadOnly Property _TL As Integer
        Get
            Return _indexColumn
        End Get
    End Property
    Public ReadOnly Property ProductCategoryColumn As Integer
        Get
            Return _indexColumn
        End Get
    End Property

    ' C_a, products
    Public ReadOnly Property _us As Integer
        Get
            Return _objectHandle
        End Get
    End Property
    Public ReadOnly Property ProductColumn As Integer
        Get
            Return _objectHandle
        End Get
    End Property

    ' C_z, customer categories
    Public ReadOnly Property _4bA As Integer
        Get
            Return SecondColumnIndex
        End Get
    End Property
    Public ReadOnly Property CustomerCategoryColumn As Integer
        Get
            Return SecondColumnIndex
        End Get
    End Property

    ' C_w, shipping options
    Public ReadOnly Property _Y3 As Integer
        Get
            Return _endRow
        End Get
    End Property
    Public ReadOnly Property ShipOptionColumn As Integer
        Get
            Return _endRow
        End Get
    End Property

    ' C_v, sales reps
    Public ReadOnly Property _YDA As Integer
        Get
            Return _typeColumn
        End Get
    End Property
    Public ReadOnly Property SalesRepColumn As Integer
        Get
            Return _typeColumn
        End Get
    End Property

    ' C_h, quotes
    Public ReadOnly Property _pb As Integer
        Get
            Return _titleColumn
        End Get
    End Property
    Public ReadOnly Property QuoteColumn As Integer
        Get
            Return _titleColumn
        End Get
    End Property
    Public ReadOnly Property SourceTable As Integer
        Get
            Return _titleColumn
        End Get
    End Property

    ' C_s, payments
    Public ReadOnly Property PaymentColumn As Integer
        Get
            Return _labelColumn
        End Get
    End Property

    ' C_k, purchase orders
    Public ReadOnly Property _Su As Integer
        Get
            Return _valueColumn
        End Get
    End Property
    Public ReadOnly Property PurchaseOrderColumn As Integer
        Get
            Return _valueColumn
        End Get
    End Property

    ' C_l, custom fields
    Public ReadOnly Property _88 As Integer
        Get
            Return _orderColumn
        End Get
    End Property

    ' C_n, suppliers
    Public ReadOnly Property SupplierColumn As Integer
        Get
            Return _countColumn
        End Get
    End Property

    ' Counter
    Public ReadOnly Property CounterColumn As Integer
        Get
            Return _flagColumn
        End Get
    End Property

    ' No code shows which table these stood for; each is -1, the index of no table.
    Public ReadOnly Property ExtendedTable As Integer = -1
    Public ReadOnly Property AlternateTable As Integer = -1
    Public ReadOnly Property DefaultColumns As Integer = -1
#End Region

    Partial Friend Class AdapterSession

        ''' <summary>
        ''' Attached in _mCA mode only (see the constructor): strips the listed columns from the
        ''' insert command before an insert is sent, as Update does before a batch.
        ''' </summary>
        Private Sub HandleRowUpdating(ByVal sender As Object, ByVal e As OleDb.OleDbRowUpdatingEventArgs)
            If e.StatementType = StatementType.Insert AndAlso Me._deleteText <> "" Then
                RebuildFilter()
            End If
        End Sub

        Private Shared Function GetDeleteCommand(ByVal adapter As OleDb.OleDbDataAdapter) As OleDb.OleDbCommand
            Return adapter.DeleteCommand
        End Function

        Private Shared Function GetInsertCommand(ByVal adapter As OleDb.OleDbDataAdapter) As OleDb.OleDbCommand
            Return adapter.InsertCommand
        End Function

        Private Shared Function GetParameters(ByVal command As OleDb.OleDbCommand) As OleDb.OleDbParameterCollection
            Return command.Parameters
        End Function

        Private Shared Function GetParameter(ByVal parameters As OleDb.OleDbParameterCollection, ByVal index As Integer) As OleDb.OleDbParameter
            Return parameters(index)
        End Function

        Private Shared Sub SetParameterValue(ByVal parameter As OleDb.OleDbParameter, ByVal value As Object)
            parameter.Value = value
        End Sub

        Private Shared Function GetConnection(ByVal command As OleDb.OleDbCommand) As OleDb.OleDbConnection
            Return command.Connection
        End Function

        Private Shared Function GetConnectionState(ByVal connection As OleDb.OleDbConnection) As ConnectionState
            Return connection.State
        End Function

        Private Shared Sub OpenConnection(ByVal connection As OleDb.OleDbConnection)
            connection.Open()
        End Sub

        Private Shared Sub CloseConnection(ByVal connection As OleDb.OleDbConnection)
            connection.Close()
        End Sub

        Private Shared Function ExecuteNonQuery(ByVal command As OleDb.OleDbCommand) As Integer
            Return command.ExecuteNonQuery()
        End Function

    End Class

End Class
