' Stands in for System.Data.OleDb together with the Microsoft Access database engine (Jet 4.0 /
' ACE 12.0) behind it. The add-in talks to an Access database through these classes; here every
' statement is handed on to SQLite through Mono.Data.Sqlite, with the database file named by the
' connection string's Data Source. Only the members the add-in calls are here.
'
' The classes live in namespace MIBETOR.OleDb (the add-in writes OleDb.OleDbConnection …); the
' ones the add-in also names without the prefix (OleDbConnection, OleDbCommand, OleDbDataAdapter)
' have a twin in namespace MIBETOR that derives from them, so one object serves both spellings.
' The Access side that is modelled: the Jet/ACE provider names, "Could not find file" for a missing
' database, positional ? parameters, @@IDENTITY, the OLE DB schema rowsets for columns and primary
' keys, and Access's .NET types for its column types (Long = Integer, Integer = Short, Byte).
Option Strict On

Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace MIBETOR.OleDb

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)
    Public Delegate Sub OleDbRowUpdatingEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatingEventArgs)

    ''' <summary>
    ''' A connection to one Access database file. Provider must be Jet or ACE; Data Source is the file.
    ''' </summary>
    Public Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _dataSource As String = ""
        Private _engine As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                If State = ConnectionState.Open Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                _connectionString = If(value, "")
                Dim builder As New DbConnectionStringBuilder()
                builder.ConnectionString = _connectionString
                _dataSource = If(builder.ContainsKey("Data Source"), CStr(builder("Data Source")), "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _dataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                If _engine Is Nothing Then Throw New InvalidOperationException("Invalid operation. The connection is closed.")
                ' Returns the SQLite engine's version string, not the Access engine version that
                ' the real connection reports.
                Return _engine.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If _engine IsNot Nothing AndAlso _engine.State = ConnectionState.Open Then Return ConnectionState.Open
                Return ConnectionState.Closed
            End Get
        End Property

        ''' <summary>The SQLite connection this connection hands its statements to (open only).</summary>
        Friend ReadOnly Property Engine As SqliteConnection
            Get
                If _engine Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return _engine
            End Get
        End Property

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = _connectionString
            Dim provider As String = If(builder.ContainsKey("Provider"), CStr(builder("Provider")), "")
            ' An empty connection string also ends up here with the provider message. The real
            ' connection instead reports first that the ConnectionString property has not been
            ' initialized.
            If provider = "" Then
                Throw New InvalidOperationException("An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'.")
            End If
            ' Any provider other than Jet or ACE is refused with the not-registered message, even
            ' one that a real machine has registered (such as SQLOLEDB). The real connection opens
            ' any registered provider.
            If Not (provider.StartsWith("Microsoft.Jet.OLEDB.", StringComparison.OrdinalIgnoreCase) OrElse provider.StartsWith("Microsoft.ACE.OLEDB.", StringComparison.OrdinalIgnoreCase)) Then
                Throw New InvalidOperationException("The '" & provider & "' provider is not registered on the local machine.")
            End If
            If _dataSource = "" OrElse Not File.Exists(_dataSource) Then
                ' A missing or unnamed database file raises FileNotFoundException here. With the
                ' real provider the same message comes back as an OleDbException.
                Throw New FileNotFoundException("Could not find file '" & _dataSource & "'.", _dataSource)
            End If
            Dim target As New SqliteConnectionStringBuilder()
            target.DataSource = _dataSource
            target.FailIfMissing = True
            Dim engine As New SqliteConnection(target.ConnectionString)
            engine.Open()
            _engine = engine
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _engine IsNot Nothing Then
                ' Closing rolls back a transaction still pending, as Access does.
                _engine.Close()
                _engine.Dispose()
                _engine = Nothing
                OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
            End If
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException("An Access connection has a single database; open another file instead.")
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Dim command As New Global.MIBETOR.OleDbCommand()
            command.Connection = Me
            Return command
        End Function

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return CType(BeginDbTransaction(IsolationLevel.Unspecified), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.")
            ' The requested isolation level is dropped and SQLite's default transaction is begun.
            ' The real connection passes the level on to the provider.
            Return New OleDbTransaction(Me, Engine.BeginTransaction())
        End Function

        ''' <summary>
        ''' The OLE DB schema rowsets for Columns and Primary_Keys. The restrictions are catalog,
        ''' schema, table and column (Columns) or catalog, schema, table (Primary_Keys); Nothing
        ''' means no restriction. Names compare without regard to case, as Access names do.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("GetOleDbSchemaTable requires an open and available Connection. The connection's current state is closed.")
            Dim tableName As String = Restriction(restrictions, 2)
            If schema = Global.MIBETOR.OleDbSchemaGuid.Columns Then
                Return ColumnsRowset(tableName, Restriction(restrictions, 3))
            ElseIf schema = Global.MIBETOR.OleDbSchemaGuid.Primary_Keys Then
                Return PrimaryKeysRowset(tableName)
            End If
            ' Only the Columns and Primary_Keys rowsets are served. The real provider also answers
            ' other schema GUIDs of OleDbSchemaGuid, such as Tables, Indexes and Foreign_Keys,
            ' instead of throwing.
            Throw New ArgumentException("The schema rowset " & schema.ToString() & " is not supported by the Access provider.", "schema")
        End Function

        ''' <summary>
        ''' GetSchema knows the "Columns" collection (the same rows as the Columns rowset); any other
        ''' name is not a collection of this provider.
        ''' </summary>
        Public Overrides Function GetSchema(ByVal collectionName As String, ByVal restrictionValues As String()) As DataTable
            ' Only the Columns collection is known. The real connection also answers
            ' MetaDataCollections, Tables, Indexes, Views and its other collections.
            If String.Equals(collectionName, "Columns", StringComparison.OrdinalIgnoreCase) Then
                If State <> ConnectionState.Open Then Throw New InvalidOperationException("GetSchema requires an open and available Connection. The connection's current state is closed.")
                Return ColumnsRowset(Restriction(restrictionValues, 2), Restriction(restrictionValues, 3))
            End If
            Throw New ArgumentException("The requested collection (" & collectionName & ") is not defined.")
        End Function

        Private Shared Function Restriction(ByVal values As Object(), ByVal index As Integer) As String
            If values Is Nothing OrElse values.Length <= index OrElse values(index) Is Nothing OrElse TypeOf values(index) Is DBNull Then Return Nothing
            Return CStr(values(index))
        End Function

        Private Function TableNames(ByVal restriction As String) As List(Of String)
            Dim names As New List(Of String)
            Using command As SqliteCommand = Engine.CreateCommand()
                command.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name"
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim name As String = reader.GetString(0)
                        If restriction Is Nothing OrElse String.Equals(name, restriction, StringComparison.OrdinalIgnoreCase) Then names.Add(name)
                    End While
                End Using
            End Using
            Return names
        End Function

        ''' <summary>One row per column of the table: name, position, key flag, declared type, not null, default.</summary>
        Private Function TableInfo(ByVal tableName As String) As List(Of Object())
            Dim rows As New List(Of Object())
            Using command As SqliteCommand = Engine.CreateCommand()
                command.CommandText = "PRAGMA table_info(""" & tableName.Replace("""", """""") & """)"
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        rows.Add(New Object() {reader("name"), reader("cid"), reader("pk"), reader("type"), reader("notnull"), reader("dflt_value")})
                    End While
                End Using
            End Using
            Return rows
        End Function

        Private Function ColumnsRowset(ByVal tableRestriction As String, ByVal columnRestriction As String) As DataTable
            Dim result As New DataTable("Columns")
            result.Locale = CultureInfo.InvariantCulture
            ' The rowset has fewer columns than the provider's Columns rowset. COLUMN_GUID,
            ' COLUMN_PROPID, COLUMN_FLAGS, TYPE_GUID, DATETIME_PRECISION, the character set,
            ' collation and domain columns, and DESCRIPTION are absent, so code that reads them
            ' gets a missing-column error.
            With result.Columns
                .Add("TABLE_CATALOG", GetType(String))
                .Add("TABLE_SCHEMA", GetType(String))
                .Add("TABLE_NAME", GetType(String))
                .Add("COLUMN_NAME", GetType(String))
                .Add("ORDINAL_POSITION", GetType(Long))
                .Add("COLUMN_HASDEFAULT", GetType(Boolean))
                .Add("COLUMN_DEFAULT", GetType(String))
                .Add("IS_NULLABLE", GetType(Boolean))
                .Add("DATA_TYPE", GetType(Integer))
                .Add("CHARACTER_MAXIMUM_LENGTH", GetType(Long))
                .Add("CHARACTER_OCTET_LENGTH", GetType(Long))
                .Add("NUMERIC_PRECISION", GetType(Integer))
                .Add("NUMERIC_SCALE", GetType(Short))
            End With
            For Each tableName As String In TableNames(tableRestriction)
                For Each info As Object() In TableInfo(tableName)
                    Dim columnName As String = CStr(info(0))
                    If columnRestriction IsNot Nothing AndAlso Not String.Equals(columnName, columnRestriction, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim type As New AccessType(CStr(info(3)))
                    Dim row As DataRow = result.NewRow()
                    row("TABLE_NAME") = tableName
                    row("COLUMN_NAME") = columnName
                    row("ORDINAL_POSITION") = Convert.ToInt64(info(1)) + 1
                    row("COLUMN_HASDEFAULT") = Not TypeOf info(5) Is DBNull
                    If Not TypeOf info(5) Is DBNull Then row("COLUMN_DEFAULT") = CStr(info(5))
                    row("IS_NULLABLE") = Convert.ToInt64(info(4)) = 0 AndAlso Convert.ToInt64(info(2)) = 0
                    row("DATA_TYPE") = CInt(type.ProviderType)
                    If type.ProviderType = Global.MIBETOR.OleDbType.WChar Then
                        row("CHARACTER_MAXIMUM_LENGTH") = type.Length
                        row("CHARACTER_OCTET_LENGTH") = type.Length * 2
                    End If
                    If type.Precision > 0 Then row("NUMERIC_PRECISION") = type.Precision
                    If type.ProviderType = Global.MIBETOR.OleDbType.Numeric Then row("NUMERIC_SCALE") = type.Scale
                    result.Rows.Add(row)
                Next
            Next
            Return result
        End Function

        Private Function PrimaryKeysRowset(ByVal tableRestriction As String) As DataTable
            Dim result As New DataTable("Primary_Keys")
            result.Locale = CultureInfo.InvariantCulture
            ' COLUMN_GUID and COLUMN_PROPID, which sit between COLUMN_NAME and ORDINAL in the
            ' provider's Primary_Keys rowset, are absent. Code that reads columns by position sees
            ' ORDINAL at index 4, not 6.
            With result.Columns
                .Add("TABLE_CATALOG", GetType(String))
                .Add("TABLE_SCHEMA", GetType(String))
                .Add("TABLE_NAME", GetType(String))
                .Add("COLUMN_NAME", GetType(String))
                .Add("ORDINAL", GetType(Long))
                .Add("PK_NAME", GetType(String))
            End With
            For Each tableName As String In TableNames(tableRestriction)
                For Each info As Object() In TableInfo(tableName)
                    If Convert.ToInt64(info(2)) > 0 Then
                        ' Access names the primary key index "PrimaryKey".
                        result.Rows.Add(Nothing, Nothing, tableName, CStr(info(0)), Convert.ToInt64(info(2)), "PrimaryKey")
                    End If
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' The Access SQL the add-in writes, in the form SQLite runs: @@IDENTITY (the last
        ''' AutoNumber made on this connection) and #date# literals.
        ''' </summary>
        Friend Shared Function ToEngineSql(ByVal sql As String) As String
            If sql Is Nothing Then Return ""
            Dim result As String = Regex.Replace(sql, "@@identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            ' A #...# date literal outside quotes becomes the text form SQLite stores dates in.
            result = Regex.Replace(result, "('(?:[^']|'')*')|#([^#'\r\n]+)#",
                                   Function(m As Match)
                                       If m.Groups(1).Success Then Return m.Value
                                       Dim value As Date
                                       If Date.TryParse(m.Groups(2).Value, CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then
                                           Return "'" & value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                                       End If
                                       Return m.Value
                                   End Function)
            Return result
        End Function
    End Class

    ''' <summary>
    ''' What Access makes of a declared column type: its OLE DB type, size, precision, scale and
    ''' the .NET type its values come back as.
    ''' </summary>
    Friend Class AccessType
        Public ReadOnly ProviderType As Global.MIBETOR.OleDbType
        Public ReadOnly Length As Long
        Public ReadOnly Precision As Integer
        Public ReadOnly Scale As Short
        Public ReadOnly ClrType As Type

        Public Sub New(ByVal declared As String)
            Dim text As String = If(declared, "").Trim().ToUpperInvariant()
            Dim name As String = text
            Dim args As String() = New String() {}
            Dim open As Integer = text.IndexOf("("c)
            If open >= 0 Then
                name = text.Substring(0, open).Trim()
                Dim close As Integer = text.IndexOf(")"c, open)
                If close > open Then args = text.Substring(open + 1, close - open - 1).Split(","c)
            End If
            Dim first As Integer = 0, second As Integer = 0
            If args.Length > 0 Then Integer.TryParse(args(0).Trim(), first)
            If args.Length > 1 Then Integer.TryParse(args(1).Trim(), second)
            Select Case name
                Case "INTEGER", "INT", "LONG", "INT32", "COUNTER", "AUTOINCREMENT", "IDENTITY"
                    ProviderType = Global.MIBETOR.OleDbType.[Integer] : Precision = 10 : ClrType = GetType(Integer)
                Case "SMALLINT", "SHORT", "INT16"
                    ProviderType = Global.MIBETOR.OleDbType.SmallInt : Precision = 5 : ClrType = GetType(Short)
                Case "BYTE", "TINYINT", "INTEGER1"
                    ProviderType = Global.MIBETOR.OleDbType.UnsignedTinyInt : Precision = 3 : ClrType = GetType(Byte)
                Case "BIGINT"
                    ProviderType = Global.MIBETOR.OleDbType.BigInt : Precision = 19 : ClrType = GetType(Long)
                Case "REAL", "SINGLE", "FLOAT4"
                    ProviderType = Global.MIBETOR.OleDbType.[Single] : Precision = 7 : ClrType = GetType(Single)
                Case "DOUBLE", "FLOAT", "FLOAT8", "NUMBER"
                    ProviderType = Global.MIBETOR.OleDbType.[Double] : Precision = 15 : ClrType = GetType(Double)
                Case "CURRENCY", "MONEY"
                    ProviderType = Global.MIBETOR.OleDbType.Currency : Precision = 19 : ClrType = GetType(Decimal)
                Case "DECIMAL", "NUMERIC", "DEC"
                    ProviderType = Global.MIBETOR.OleDbType.Numeric : Precision = If(first > 0, first, 18) : Scale = CShort(second) : ClrType = GetType(Decimal)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATETIME"
                    ProviderType = Global.MIBETOR.OleDbType.[Date] : ClrType = GetType(Date)
                Case "YESNO", "BIT", "BOOLEAN", "LOGICAL", "LOGICAL1", "BOOL"
                    ProviderType = Global.MIBETOR.OleDbType.[Boolean] : ClrType = GetType(Boolean)
                Case "GUID", "UNIQUEIDENTIFIER"
                    ProviderType = Global.MIBETOR.OleDbType.Guid : ClrType = GetType(Guid)
                Case "BINARY", "VARBINARY", "LONGBINARY", "OLEOBJECT", "IMAGE", "BLOB", "GENERAL"
                    ProviderType = Global.MIBETOR.OleDbType.Binary : ClrType = GetType(Byte())
                Case "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "NTEXT", "CLOB"
                    ' A memo has no fixed size: length 0.
                    ProviderType = Global.MIBETOR.OleDbType.WChar : ClrType = GetType(String)
                Case "TEXT", "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "CHARACTER", "STRING", "ALPHANUMERIC", "VARCHAR2"
                    ' TEXT without a size is Text(255) in Access DDL.
                    ProviderType = Global.MIBETOR.OleDbType.WChar : Length = If(first > 0, first, 255) : ClrType = GetType(String)
                Case Else
                    ' No declared type (an expression): keep what SQLite gives.
                    ProviderType = Global.MIBETOR.OleDbType.Variant
            End Select
        End Sub
    End Class

    ''' <summary>A local transaction on one connection; Commit or Rollback ends it.</summary>
    Public Class OleDbTransaction
        Inherits DbTransaction

        Private _connection As OleDbConnection
        Private _engine As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal engine As SqliteTransaction)
            _connection = connection
            _engine = engine
        End Sub

        Friend ReadOnly Property Engine As SqliteTransaction
            Get
                Return _engine
            End Get
        End Property

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _engine.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            If _connection Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            _engine.Commit()
            _connection = Nothing
        End Sub

        Public Overrides Sub Rollback()
            If _connection Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            _engine.Rollback()
            _connection = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _engine IsNot Nothing Then
                _engine.Dispose()
                _engine = Nothing
                _connection = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A parameter; Access binds parameters by position (each ? in the text takes the next).</summary>
    Public Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        Private _name As String = ""
        Private _value As Object
        Private _dbType As DbType = DbType.String
        Private _oleDbType As Global.MIBETOR.OleDbType = Global.MIBETOR.OleDbType.VarWChar
        Private _direction As ParameterDirection = ParameterDirection.Input
        Private _nullable As Boolean
        Private _size As Integer
        Private _sourceColumn As String = ""
        Private _sourceColumnNullMapping As Boolean
        Private _sourceVersion As DataRowVersion = DataRowVersion.Current

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            _name = If(name, "")
            _value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As Global.MIBETOR.OleDbType)
            _name = If(name, "")
            OleDbType = dataType
        End Sub

        Public Property OleDbType As Global.MIBETOR.OleDbType
            Get
                Return _oleDbType
            End Get
            Set(ByVal value As Global.MIBETOR.OleDbType)
                _oleDbType = value
                Select Case value
                    Case Global.MIBETOR.OleDbType.[Date] : _dbType = DbType.DateTime
                    Case Global.MIBETOR.OleDbType.[Integer] : _dbType = DbType.Int32
                    Case Global.MIBETOR.OleDbType.SmallInt : _dbType = DbType.Int16
                    Case Global.MIBETOR.OleDbType.UnsignedTinyInt : _dbType = DbType.Byte
                    Case Global.MIBETOR.OleDbType.BigInt : _dbType = DbType.Int64
                    Case Global.MIBETOR.OleDbType.[Double] : _dbType = DbType.Double
                    Case Global.MIBETOR.OleDbType.[Single] : _dbType = DbType.Single
                    Case Global.MIBETOR.OleDbType.Currency : _dbType = DbType.Currency
                    Case Global.MIBETOR.OleDbType.Numeric : _dbType = DbType.Decimal
                    Case Global.MIBETOR.OleDbType.[Boolean] : _dbType = DbType.Boolean
                    Case Global.MIBETOR.OleDbType.Guid : _dbType = DbType.Guid
                    Case Global.MIBETOR.OleDbType.Binary : _dbType = DbType.Binary
                    ' Every type without a case here, WChar and Variant included, gives
                    ' DbType.String. The real parameter maps WChar to StringFixedLength and
                    ' Variant to Object.
                    Case Else : _dbType = DbType.String
                End Select
            End Set
        End Property

        Public Overrides Property DbType As DbType
            Get
                Return _dbType
            End Get
            Set(ByVal value As DbType)
                ' Setting DbType leaves OleDbType as it was. The real parameter changes both
                ' together.
                _dbType = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _dbType = DbType.String
            _oleDbType = Global.MIBETOR.OleDbType.VarWChar
        End Sub

        Public Overrides Property Direction As ParameterDirection
            Get
                Return _direction
            End Get
            Set(ByVal value As ParameterDirection)
                _direction = value
            End Set
        End Property

        Public Overrides Property IsNullable As Boolean
            Get
                Return _nullable
            End Get
            Set(ByVal value As Boolean)
                _nullable = value
            End Set
        End Property

        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Property Size As Integer
            Get
                Return _size
            End Get
            Set(ByVal value As Integer)
                _size = value
            End Set
        End Property

        Public Overrides Property SourceColumn As String
            Get
                Return _sourceColumn
            End Get
            Set(ByVal value As String)
                _sourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping As Boolean
            Get
                Return _sourceColumnNullMapping
            End Get
            Set(ByVal value As Boolean)
                _sourceColumnNullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion As DataRowVersion
            Get
                Return _sourceVersion
            End Get
            Set(ByVal value As DataRowVersion)
                _sourceVersion = value
            End Set
        End Property

        Public Overrides Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                ' Storing a value does not touch DbType or OleDbType. The real parameter infers
                ' both from the value unless a type was set explicitly.
                _value = value
            End Set
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)
        Private ReadOnly _sync As New Object()

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
            Set(ByVal value As OleDbParameter)
                _items(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal parameterName As String) As OleDbParameter
            Get
                Return _items(IndexOfName(parameterName))
            End Get
            Set(ByVal value As OleDbParameter)
                _items(IndexOfName(parameterName)) = value
            End Set
        End Property

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter(parameterName, value)
            _items.Add(parameter)
            Return parameter
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal dataType As Global.MIBETOR.OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter(parameterName, dataType)
            _items.Add(parameter)
            Return parameter
        End Function

        Public Overrides Function Add(ByVal value As Object) As Integer
            ' A null, or a parameter already held by another collection, is stored without
            ' complaint. The real collection refuses the first with ArgumentNullException and the
            ' second with ArgumentException.
            _items.Add(CType(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each value As Object In values
                Add(value)
            Next
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return _items(IndexOfName(parameterName))
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function IndexOfName(ByVal parameterName As String) As Integer
            Dim index As Integer = IndexOf(parameterName)
            If index < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            Return index
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            _items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            _items.RemoveAt(IndexOfName(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            _items(IndexOfName(parameterName)) = CType(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _sync
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A statement in Access SQL. It runs on the connection's database; the parameters are bound by
    ''' position to the ? marks.
    ''' </summary>
    Public Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private _text As String = ""
        Private _connection As OleDbConnection
        Private _transaction As OleDbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection()
        Private _commandType As CommandType = CommandType.Text
        Private _timeout As Integer = 30
        Private _updatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Private _designTimeVisible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            _connection = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            CommandText = cmdText
            _connection = connection
            _transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return _timeout
            End Get
            Set(ByVal value As Integer)
                ' The timeout is stored and copied by Clone, but it is never handed to the SQLite
                ' command. The real command applies it to the statement.
                _timeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return _commandType
            End Get
            Set(ByVal value As CommandType)
                _commandType = value
            End Set
        End Property

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As OleDbTransaction)
                _transaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As DbTransaction)
                _transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return _designTimeVisible
            End Get
            Set(ByVal value As Boolean)
                _designTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return _updatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                _updatedRowSource = value
            End Set
        End Property

        ''' <summary>Statements run to the end on the caller's thread, so there is never one to cancel.</summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>SQLite prepares each statement when it runs; nothing is kept between runs.</summary>
        Public Overrides Sub Prepare()
            If _connection Is Nothing OrElse _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("Prepare requires an open and available Connection.")
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy As New Global.MIBETOR.OleDbCommand(_text, _connection, _transaction)
            copy.CommandType = _commandType
            copy.CommandTimeout = _timeout
            copy.UpdatedRowSource = _updatedRowSource
            For Each parameter As OleDbParameter In _parameters
                copy.Parameters.Add(CType(parameter.Clone(), OleDbParameter))
            Next
            Return copy
        End Function

        ''' <summary>The statement as SQLite runs it, with the parameter values in ? order.</summary>
        Private Function CreateEngineCommand(ByVal method As String) As SqliteCommand
            If _connection Is Nothing Then Throw New InvalidOperationException(method & ": Connection property has not been initialized.")
            If _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException(method & " requires an open and available Connection. The connection's current state is closed.")
            If _text.Trim() = "" Then Throw New InvalidOperationException(method & ": CommandText property has not been initialized")
            Dim command As SqliteCommand = _connection.Engine.CreateCommand()
            ' CommandType is not consulted: the text always runs as a statement. The real command
            ' treats StoredProcedure or TableDirect text as a procedure or table name.
            command.CommandText = OleDbConnection.ToEngineSql(_text)
            ' There is no check for a connection that has a transaction pending while this command
            ' has none. The real command throws InvalidOperationException in that case.
            If _transaction IsNot Nothing AndAlso _transaction.Engine IsNot Nothing Then command.Transaction = _transaction.Engine
            For Each parameter As OleDbParameter In _parameters
                Dim value As Object = parameter.Value
                If value Is Nothing Then value = DBNull.Value
                ' Only each parameter's value reaches SQLite; its type, size, direction and name
                ' are not passed on. Output and return-value parameters therefore never receive a
                ' value, unlike with the real command.
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = CreateEngineCommand("ExecuteNonQuery")
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using reader As Global.MIBETOR.OleDbDataReader = ExecuteReader(CommandBehavior.Default)
                If reader.Read() AndAlso reader.FieldCount > 0 Then Return reader.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As Global.MIBETOR.OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As Global.MIBETOR.OleDbDataReader
            Dim command As SqliteCommand = CreateEngineCommand("ExecuteReader")
            Dim reader As SqliteDataReader = command.ExecuteReader(behavior And Not CommandBehavior.CloseConnection)
            Return New Global.MIBETOR.OleDbDataReader(reader, command, If((behavior And CommandBehavior.CloseConnection) <> 0, _connection, Nothing))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub

        Public Shadows ReadOnly Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
        End Property
    End Class

    Public Class OleDbRowUpdatingEventArgs
        Inherits RowUpdatingEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub

        Public Shadows Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.Command = value
            End Set
        End Property
    End Class

    ''' <summary>Fills tables from a SELECT and writes their changes back with its insert, update and delete commands.</summary>
    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Event RowUpdated As OleDbRowUpdatedEventHandler
        Public Event RowUpdating As OleDbRowUpdatingEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.SelectCommand = New Global.MIBETOR.OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Function CreateRowUpdatingEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatingEventArgs
            Return New OleDbRowUpdatingEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, CType(value, OleDbRowUpdatedEventArgs))
        End Sub

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, CType(value, OleDbRowUpdatingEventArgs))
        End Sub
    End Class

    ''' <summary>
    ''' Makes the insert, update and delete commands of an adapter from its SELECT (one table with a
    ''' primary key), with ? parameters in Access's positional style.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter As OleDbDataAdapter
            Get
                Return CType(MyBase.DataAdapter, OleDbDataAdapter)
            End Get
            Set(ByVal value As OleDbDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return CType(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return CType(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As OleDbCommand
            Return CType(MyBase.GetDeleteCommand(), OleDbCommand)
        End Function

        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
            Dim providerType As Object = datarow(SchemaTableColumn.ProviderType)
            If Not TypeOf providerType Is DBNull Then CType(parameter, OleDbParameter).OleDbType = CType(CInt(providerType), Global.MIBETOR.OleDbType)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal.ToString(CultureInfo.InvariantCulture)
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            ' Called once to attach (new adapter) and once to detach (the adapter being replaced).
            If adapter Is MyBase.DataAdapter Then
                RemoveHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As OleDbRowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

End Namespace

Namespace MIBETOR

    ''' <summary>The same connection under the name the add-in writes without the OleDb prefix.</summary>
    Public Class OleDbConnection
        Inherits OleDb.OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    ''' <summary>The same command under the name the add-in writes without the OleDb prefix.</summary>
    Public Class OleDbCommand
        Inherits OleDb.OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            MyBase.New(cmdText)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDb.OleDbConnection)
            MyBase.New(cmdText, connection)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
            MyBase.New(cmdText, connection, transaction)
        End Sub
    End Class

    ''' <summary>The same adapter under the name the add-in writes without the OleDb prefix.</summary>
    Public Class OleDbDataAdapter
        Inherits OleDb.OleDbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDb.OleDbCommand)
            MyBase.New(selectCommand)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDb.OleDbConnection)
            MyBase.New(selectCommandText, selectConnection)
        End Sub
    End Class

    ''' <summary>Connection string of an Access database: Provider (Jet or ACE) and Data Source (the file).</summary>
    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return If(ContainsKey("Provider"), CStr(Me("Provider")), "")
            End Get
            Set(ByVal value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return If(ContainsKey("Data Source"), CStr(Me("Data Source")), "")
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

    ''' <summary>The OLE DB schema rowsets the add-in asks for.</summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Primary_Keys As New Guid("c8b522c5-5cf3-11ce-ade5-00aa0044773d")

        Private Sub New()
        End Sub
    End Class

    ''' <summary>OLE DB type codes (as in the DATA_TYPE column of the Columns rowset).</summary>
    Public Enum OleDbType
        ''' <summary>
        ''' Holds only the codes this stub uses. The real enum also has Char, VarChar, LongVarWChar,
        ''' LongVarChar, DBTimeStamp, DBDate, Decimal and others.
        ''' </summary>
        [Variant] = 12
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        UnsignedTinyInt = 17
        BigInt = 20
        Guid = 72
        Binary = 128
        WChar = 130
        Numeric = 131
        VarWChar = 202
    End Enum

    ''' <summary>
    ''' Rows of a statement's result. Values come back as Access gives them for the column's declared
    ''' type (a Long column gives Integer, not SQLite's 64-bit integer); a whole number from an
    ''' expression (COUNT(*), @@IDENTITY) is an Integer too, as Access has no 64-bit integers.
    ''' </summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _engine As SqliteDataReader
        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _closeConnection As OleDb.OleDbConnection
        Private ReadOnly _types As Type()

        Friend Sub New(ByVal engine As SqliteDataReader, ByVal command As SqliteCommand, ByVal closeConnection As OleDb.OleDbConnection)
            _engine = engine
            _command = command
            _closeConnection = closeConnection
            _types = New Type(engine.FieldCount - 1) {}
            For index As Integer = 0 To engine.FieldCount - 1
                Dim declared As String = Nothing
                Try
                    declared = engine.GetDataTypeName(index)
                Catch ex As Exception
                    declared = Nothing
                End Try
                _types(index) = New OleDb.AccessType(declared).ClrType
            Next
        End Sub

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Dim value As Object = _engine.GetValue(ordinal)
            Dim target As Type = _types(ordinal)
            If target Is Nothing AndAlso TypeOf value Is Long Then
                Dim whole As Long = CLng(value)
                If whole >= Integer.MinValue AndAlso whole <= Integer.MaxValue Then Return CInt(whole)
                Return value
            End If
            If TypeOf value Is DBNull OrElse target Is Nothing OrElse target.IsInstanceOfType(value) Then Return value
            If target Is GetType(Byte()) OrElse target Is GetType(Guid) Then Return value
            Return Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim count As Integer = Math.Min(values.Length, FieldCount)
            For index As Integer = 0 To count - 1
                values(index) = GetValue(index)
            Next
            Return count
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            If _types(ordinal) IsNot Nothing Then Return _types(ordinal)
            Dim engineType As Type = _engine.GetFieldType(ordinal)
            If engineType Is GetType(Long) Then Return GetType(Integer)
            Return engineType
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Dim schema As DataTable = _engine.GetSchemaTable()
            If schema Is Nothing Then Return Nothing
            For Each row As DataRow In schema.Rows
                Dim ordinal As Integer = CInt(row(SchemaTableColumn.ColumnOrdinal))
                Dim declared As String = Nothing
                Try
                    declared = _engine.GetDataTypeName(ordinal)
                Catch ex As Exception
                    declared = Nothing
                End Try
                Dim type As New OleDb.AccessType(declared)
                If type.ClrType IsNot Nothing Then
                    row(SchemaTableColumn.DataType) = type.ClrType
                    row(SchemaTableColumn.ProviderType) = CInt(type.ProviderType)
                    If type.ProviderType = OleDbType.WChar Then
                        ' Text(n) holds n characters; a memo has no limit.
                        row(SchemaTableColumn.ColumnSize) = If(type.Length > 0, CInt(type.Length), Integer.MaxValue)
                        row(SchemaTableColumn.IsLong) = type.Length = 0
                    End If
                End If
            Next
            Return schema
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _engine.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _engine.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _engine.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _engine.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return _engine.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return _engine.NextResult()
        End Function

        Public Overrides Sub Close()
            If Not _engine.IsClosed Then
                _engine.Close()
                _command.Dispose()
                If _closeConnection IsNot Nothing Then _closeConnection.Close()
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _engine.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return _engine.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            ' Gives the declared type as SQLite reports it. The real reader gives the OLE DB type
            ' name, such as DBTYPE_I4 or DBTYPE_WVARCHAR.
            Return _engine.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _engine.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _engine.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _engine.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _engine.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
