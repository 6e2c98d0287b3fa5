' Opens an OLE DB connection to either an Access file or a SQL Server database, updates the table
' definitions, and builds an in-memory DataSet whose tables are named by
' ExcelExportHelper.MessageTexts. OpenConnection runs in fixed stages: it releases any open
' connection, builds and opens a new one, and runs the schema steps in order. It then creates the
' DataSetUpdater and the tables, checks that C_b holds exactly one row, and records each table's
' position before closing the connection. LoadRows later pushes pending DataSet changes through
' that updater and passes any returned changes to _loadHandler. Option Compare Text makes the =
' string comparisons here case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports ADODB_ConnectionState = ADODB.ConnectionState

Partial Class ColumnMetadataImporter

    ''' <summary>
    ''' Called by LoadRows with the DataSet returned from the update; when it is Nothing, the ?.
    ''' operator skips the call.
    ''' </summary>
    Private _loadHandler As DatasetHandler

#Region "Class"
    Private _userId As String
    Private _password As String
    Private _sourcePath2 As String

    ''' <summary>
    ''' Holds a table's position in _dataSet.Tables, not a column number; IndexOf gives -1 when the
    ''' named table is absent.
    ''' </summary>
    Private _indexColumn As Integer
    Private _endRow As Integer

    Private _typeColumn As Integer

    Private _titleColumn As Integer
    Private _labelColumn As Integer
    Private _valueColumn As Integer
    Private _orderColumn As Integer
    Private _countColumn As Integer

    Private _flagColumn As Integer
#End Region

#Region "追加"

#Region "Collection"

#End Region
#End Region

#Region "非Property/Public Function"

    ''' <summary>
    ''' Returns the connection already closed; callers get it only after the schema has been updated
    ''' and the DataSet is built. databasePath is the Access file path in Access mode and the
    ''' Initial Catalog otherwise.
    ''' </summary>
    Public Function OpenConnection(mode As AppConstants.StorageMode, databasePath As String, serverName As String, authentication As String, userName As String, password As String) As OleDbConnection

        Dim tableIndex As Integer

        _columnNames2 = New List(Of String)
        With _columnNames2
            .AddRange({"Provider", "Data Source", "OLE DB Services", "Persist Security Info", "Integrated Security", "User ID", "Password", "Initial Catalog", "Trust Server Certificate", "Jet OLEDB:Database Password", "Connect Timeout"})
        End With

        Try
            If _connection IsNot Nothing Then

                ' State is tested as a bit mask against both the OleDb and the ADODB open flags,
                ' and either match counts as open.
                If (_connection.State And ConnectionState.Open) = ConnectionState.Open OrElse (_connection.State And ADODB_ConnectionState.adStateOpen) = ADODB_ConnectionState.adStateOpen Then

                    'かつ
                    If ReleaseResources() = False Then
                        Throw New Exception("接続を閉じられません")
                    End If
                End If
            End If

            ' If _connection is still set after the release step, the call stops here instead of
            ' replacing it.
            If _connection IsNot Nothing Then
                Throw New Exception("前に度のNew")
            End If

        Catch ex As Exception
            ' Only the message text is carried over, prefixed with the method name; the original
            ' exception is not attached.
            Throw New Exception("OpenConnection." & ex.Message)
        End Try

        Dim builder As OleDbConnectionStringBuilder = Nothing

        Try
            _connection = New OleDbConnection

            builder = New OleDbConnectionStringBuilder

            If mode = AppConstants.StorageMode.Access Then

                ' Jet is chosen only in a 32-bit process for a file ending in .mdb, in any letter
                ' case; example: "data.MDB" gives ".MDB", which matches. A 64-bit process or any
                ' other extension uses ACE.
                If IntPtr.Size = 4 AndAlso StrComp(Right(databasePath, 4), ".mdb", CompareMethod.Text) = 0 Then
                    builder.Provider = "Microsoft.Jet.OLEDB.4.0"
                Else
                    builder.Provider = "Microsoft.ACE.OLEDB.12.0"
                End If

                builder.DataSource = databasePath

                If AppModule.ActiveConfig(AppConstants.SettingKey.ConnectionPooling) = Codec.TagValues.Off Then
                    ' The value -2 keeps all OLE DB services except resource pooling, so this
                    ' setting turns pooling off.
                    builder.Add("OLE DB Services", -2)
                End If

                builder("Persist Security Info") = "True"
            Else

                builder.Provider = "SQLOLEDB"
                builder.DataSource = serverName
                builder("Initial Catalog") = databasePath

                ' Val yields 0 for "0" and for text that does not start with a number, and that
                ' selects Windows integrated security; any other number sends the user name and
                ' password.
                If Val(authentication) = 0 Then
                    builder("Integrated Security") = "SSPI"
                Else
                    builder("User ID") = userName
                    builder("Password") = password
                End If

                builder("Persist Security Info") = "True"
            End If

            _connection.ConnectionString = builder.ConnectionString

            _connection.Open()
            ' These fields are set only after Open succeeds, so a failed open keeps the earlier
            ' mode and path.
            _mode = mode

            _dataPath = databasePath
            _selectClause = serverName
            _userId = authentication
            _password = userName
            _sourcePath2 = password

        Catch ex As Exception
            Dim message As String = "データベースに接続できません: " & databasePath
            ' The hint is added only when ACE was chosen and the error text contains "not
            ' registered", which suggests the provider is not installed.
            If StrComp(builder.Provider, "Microsoft.ACE.OLEDB.12.0", CompareMethod.Text) = 0 AndAlso InStr(ex.Message, "not registered", CompareMethod.Text) <> 0 Then
                message = message & " (Microsoft Access Database Engine が必要です)"
            End If
            Throw New ApplicationException(message, ex)
        End Try


        ' Order matters: EnsurePrimaryKey may drop T_Comments, and EnsureColumns then recreates it
        ' because C_ax is missing.
        Try
            EnsureColumnExists()
            EnsurePrimaryKey()
            EnsureColumns()

            RunMigrationBatch()

            ApplyColumnChanges()

            CreateIndexes()
            RunMaintenanceScript()

        Catch ex As Exception
            Throw New ApplicationException("テーブル定義を更新できません", ex)
        End Try

        Try
            _updater = New DataSetUpdater(_pageSize, _mode, _connection, ExcelExportHelper.MessageTexts)

            _dataSet = New DataSet()
            _dataSet.EnforceConstraints = True

            ' C_b is added first, so it is always table 0; the loop skips it because DataSet
            ' rejects a second table with the same name.
            Dim table As TypedDataTable = New TypedDataTable("C_b")

            _dataSet.Tables.Add(table)

            For index As Integer = 0 To UBound(ExcelExportHelper.MessageTexts, 1)

                If StrComp(ExcelExportHelper.MessageTexts(index), "C_b", CompareMethod.Text) <> 0 Then
                    table = New TypedDataTable(ExcelExportHelper.MessageTexts(index))
                    _dataSet.Tables.Add(table)
                End If

            Next

            ' SchemaType.Source gives C_b its columns and key from the database before any rows
            ' are queried.
            _updater("C_b").Adapter.FillSchema(_dataSet, SchemaType.Source, "C_b")

            QueryView("C_b", "", "", True, True)

            ' Zero rows or more than one both abort; the outer catch then calls ReleaseResources a
            ' second time.
            If _dataSet.Tables("C_b").Rows.Count <> 1 Then
                ReleaseResources()
                Throw New Exception("設定テーブルの行数が不正です")
            End If

            Try
                ' tableIndex is declared outside the loop so that the catch can name the table
                ' that failed.
                For tableIndex = 0 To UBound(ExcelExportHelper.MessageTexts, 1)

                    If StrComp(ExcelExportHelper.MessageTexts(tableIndex), "C_b", CompareMethod.Text) <> 0 Then
                        LoadTableSchema(ExcelExportHelper.MessageTexts(tableIndex))
                    End If

                Next
            Catch ex As Exception
                Throw New Exception("テーブルを読み込めません: " & ExcelExportHelper.MessageTexts(tableIndex) & " " & Err.Description)
            End Try

            _isDirty = True

            ' Tables keyed on a Time column get a client-side counter; example: the first new row
            ' gets 1000 and the next gets 1001. The updater also subscribes to RowUpdated for
            ' those tables.
            For Each timeTable As TypedDataTable In _dataSet.Tables

                'ミリ秒プライマリーキー
                If UCase(timeTable.PrimaryKey(0).ColumnName) = "Time" Then

                    _updater(timeTable.TableName).SubscribeRowUpdated(_mode)

                    Dim timeColumn As DataColumn = timeTable.Columns("Time")

                    timeColumn.ReadOnly = False
                    timeColumn.AutoIncrement = True
                    timeColumn.AutoIncrementSeed = 1000
                    timeColumn.AutoIncrementStep = 1
                End If

            Next

        Catch ex As Exception
            ReleaseResources()
            Throw New Exception("データセットを準備できません: " & ex.Message)
        End Try

        Try
            Dim tables As DataTableCollection = _dataSet.Tables

            ' Each value is a table's position in the collection, so _commandHandle is always 0
            ' because C_b was added first.
            _recordCount = _dataSet.Tables.IndexOf("C_c")
            ContextId = tables.IndexOf("C_d")
            FirstColumnIndex = tables.IndexOf("C_e")
            _firstColumn = tables.IndexOf("C_f")

            _batchId = tables.IndexOf("C_ff")
            _batchIndex = tables.IndexOf("C_g")
            _commandHandle = tables.IndexOf("C_b")

            _indexColumn = tables.IndexOf("C_ax")
            _objectHandle = tables.IndexOf("C_a")
            SecondColumnIndex = tables.IndexOf("C_z")
            _endRow = tables.IndexOf("C_w")
            _typeColumn = tables.IndexOf("C_v")
            _titleColumn = tables.IndexOf("C_h")
            _labelColumn = tables.IndexOf("C_s")
            _valueColumn = tables.IndexOf("C_k")
            _orderColumn = tables.IndexOf("C_l")
            _countColumn = tables.IndexOf("C_n")
            _flagColumn = tables.IndexOf("Counter")

            tables = Nothing

            ' Each Collection maps the position, as a string key, to the table name. If two listed
            ' tables are both absent, both keys become "-1", Add throws, and the catch reports it.
            _columnNames = New Collection
            With _columnNames
                .Add("C_e", CStr(FirstColumnIndex))
                .Add("C_ax", CStr(_indexColumn))
                .Add("C_z", CStr(SecondColumnIndex))
                .Add("C_w", CStr(_endRow))
                .Add("C_v", CStr(_typeColumn))
            End With

            _detailValues = New Collection
            With _detailValues
                .Add("C_c", CStr(_recordCount))
                .Add("C_a", CStr(_objectHandle))
                .Add("C_f", CStr(_firstColumn))
                .Add("C_h", CStr(_titleColumn))
                .Add("C_k", CStr(_valueColumn))
                .Add("C_n", CStr(_countColumn))
            End With

            ' Holds the same six entries as _detailValues, added in a different order.
            _columnValues = New Collection
            With _columnValues
                .Add("C_c", CStr(_recordCount))
                .Add("C_f", CStr(_firstColumn))
                .Add("C_a", CStr(_objectHandle))
                .Add("C_h", CStr(_titleColumn))
                .Add("C_k", CStr(_valueColumn))
                .Add("C_n", CStr(_countColumn))
            End With

            ' Closing here leaves the adapters to open the connection when they run.
            _connection.Close()
            OpenConnection = _connection

        Catch ex As Exception
            ReleaseResources()
            Throw New Exception("テーブル番号を取得できません: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Saves rather than loads: it refuses to save when any row carries an error, otherwise sends
    ''' _dataSet through the updater. It returns True on success and reports every failure by
    ''' throwing. Row events stay suspended for the whole call.
    ''' </summary>
    Public Function LoadRows() As Boolean

        Dim errorRows As TypedDataRow()

        SuspendRowEvents()
        Try

            If _dataSet.HasErrors = True Then

                Dim message As String = ""

                For Each errorTable As TypedDataTable In _dataSet.Tables

                    If errorTable.HasErrors = True Then

                        errorRows = CType(errorTable.GetErrors(), TypedDataRow())

                        For rowIndex As Integer = 0 To errorRows.GetUpperBound(0)
                            ' IIf inserts a comma only between entries; example: two faulty rows
                            ' give "C_c:e1,C_d:e2".
                            message = CStr(message & IIf(message = "", "", ",") & errorTable.TableName & ":" & errorRows(rowIndex).RowError)
                            errorRows(rowIndex).ClearErrors()
                        Next
                    End If

                Next

                ' RejectChanges discards pending edits in every table, not only in the rows that
                ' had errors.
                _dataSet.RejectChanges()
                Throw New Exception(message)
            End If

            Dim updated As DataSet = _updater.UpdateDataSet(_dataSet)

            LoadRows = True

            Try

                If updated IsNot Nothing Then

                    ' The handler is called, and the result disposed, only when the update
                    ' returned rows that still carry changes.
                    If updated.HasChanges() = True Then
                        _loadHandler?.Invoke(updated)
                        updated.Dispose()
                    End If

                End If

            Catch ex As Exception
                Throw New ApplicationException("更新結果を通知できません(" & ex.Message & ")")
            End Try

        Catch ex As Exception
            ' Any failure, including a handler error, discards the pending changes before the
            ' exception is thrown again.
            RejectChangesAndClear()
            Throw ex

        Finally
            ResumeRowEvents()
        End Try

    End Function


    ''' <summary>
    ''' Drops T_Comments, data included, when it reports no primary key. Otherwise, until the "主キー追加"
    ''' migration is recorded, it adds C_ax as the key and a Time column.
    ''' </summary>
    Private Sub EnsurePrimaryKey()
        Dim alterText As String
        Dim command As OleDbCommand = New OleDbCommand()
        Dim dropped As Boolean = False
        command.Connection = _connection

        Try

            ' Only the table name is restricted. If T_Comments does not exist, zero rows are
            ' found, the DROP fails, and the catch reports it.
            If _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Primary_Keys, New Object() {Nothing, Nothing, "T_Comments"}).Rows.Count < 1 Then

                command.CommandText = "DROP TABLE T_Comments"
                command.ExecuteNonQuery()
                dropped = True

            End If
        Catch ex As Exception
            command.Dispose()
            Throw New Exception("主キーを確認できません(" & ex.Message & ")")
        End Try


        ' Skipped after a drop, because EnsureColumns recreates the table with both the key and
        ' the Time column.
        If dropped = False AndAlso IsMigrationApplied("主キー追加") = False Then
            Try

                ' Only the Access form makes C_ax auto-increment and names the constraint; the
                ' other branch adds a plain integer key.
                If _mode = AppConstants.StorageMode.Access Then
                    alterText = "ALTER TABLE T_Comments ADD C_ax Integer NOT NULL CONSTRAINT PK_T_Comments PRIMARY KEY AUTOINCREMENT"
                Else
                    'ALTER TABLE表名 ADD COLUMN列名データ型PRIMARY KEY
                    alterText = "alter table T_Comments ADD C_ax Integer Primary Key"
                End If

                command.CommandText = alterText
                command.ExecuteNonQuery()

                If _mode = AppConstants.StorageMode.Access Then
                    command.CommandText = "ALTER TABLE T_Comments ADD [Time] Long NOT NULL"
                Else
                    command.CommandText = "ALTER TABLE T_Comments ADD [Time] Int NOT NULL"
                End If
                command.ExecuteNonQuery()

            Catch ex As Exception
                command.Dispose()
                Throw New Exception("主キーを追加できません(" & ex.Message & ")")
            End Try

        End If

        command.Dispose()

    End Sub


    ''' <summary>
    ''' Creates T_Comments with a C_ax key and a Time column whenever the C_ax column cannot be
    ''' found. The Access form uses AUTOINCREMENT and the other form uses IDENTITY.
    ''' </summary>
    Private Sub EnsureColumns()

        Dim command As OleDbCommand = Nothing
        Dim needsTable As Boolean

        Try

            If _connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "T_Comments", "C_ax"}).Rows.Count < 1 Then
                needsTable = True
            Else
                needsTable = False
            End If

        Catch ex As Exception
            ' A failed schema query is treated as a missing column, so CREATE TABLE is tried. If
            ' the table already exists, the CREATE fails and the error is reported with
            ' DefaultCaption.
            needsTable = True
        End Try

        If needsTable = True Then

            Try

                Dim createText As String = ""

                command = New OleDbCommand()
                command.Connection = _connection

                If _mode = AppConstants.StorageMode.Access Then
                    'PK_CONSTRAINT 制約 （主キー）
                    createText = "CREATE TABLE T_Comments (C_ax Int not null AUTOINCREMENT CONSTRAINT PK_T_Comments PRIMARY KEY, [Time] Long not null)"
                Else
                    createText = "CREATE TABLE T_Comments (C_ax Int not null IDENTITY PRIMARY KEY, [Time] Int not null)"
                End If

                command.CommandText = createText

                command.ExecuteNonQuery()

            Catch ex As Exception
                Throw New Exception(AppModule.DefaultCaption & ": " & ex.Message)
            End Try

        End If

        ' A command exists only when the create path ran.
        If command IsNot Nothing Then
            command.Dispose()
            command = Nothing
        End If

    End Sub

#End Region


End Class
