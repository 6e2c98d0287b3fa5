' Wraps an OleDbDataAdapter whose select text and connection come from the constructor, with
' insert, update and delete commands generated by an OleDbCommandBuilder. Reading goes through a
' single command, created on first use, that Save and Create install as the select command.
' Delete, Fill, Store and Update all push pending row changes back through the adapter. The
' Connection and Transaction setters pass their values to the adapter's commands and to that extra
' command, so they all run on the same link. In the _mCA storage mode the builder uses empty quote
' marks, and Update may first strip columns from the insert command; Option Compare Text makes
' plain string comparisons here case-insensitive.
Option Compare Text

Partial Friend Class ColumnMetadataImporter

    Partial Friend Class AdapterSession

#Region "Declaraciones"

#End Region

#Region "Constructores"

        ''' <summary>
        ''' The integer is kept as _batchSize and the third argument becomes the adapter's select
        ''' text; ConfigureAdapter must run after these fields are set because it reads _insertText,
        ''' _connection and _mapping.
        ''' </summary>
        Friend Sub New( _
                    ByVal conexion As Integer, _
                    ByVal tipo_conexion As AppConstants.StorageMode, _
                    ByVal cadenaConexion As String, _
                    ByVal conexionOleDb As OleDb.OleDbConnection _
                )

            MyBase.New()

            Me.ShouldUpdate = True
            Me._batchSize = conexion
            Me._mapping = tipo_conexion
            Me._insertText = cadenaConexion
            Me._connection = conexionOleDb
            ' With _deleteText empty, RebuildFilter and Update leave the generated insert command
            ' unchanged.
            Me._deleteText = ""

            Call ConfigureAdapter()

            ' The RowUpdating handler is attached only in _mCA mode and only when
            ' AppModule.VersionLabel is non-empty, and it is added once per instance here.
            If Me._mapping = AppConstants.StorageMode._mCA Then
                If StrComp(AppModule.VersionLabel, "", CompareMethod.Text) <> 0 Then
                    AddHandler DataAdapter.RowUpdating, AddressOf HandleRowUpdating
                End If
            End If

        End Sub

#End Region

#Region "Asignadores, Resolvedores y Sobrecargadores"

        ''' <summary>
        ''' Splits _deleteText on the word VALUES, case-insensitively, and treats each trimmed piece
        ''' as a column to drop from the generated insert command; for example "A VALUES B" yields
        ''' the pieces "A" and "B". For a piece found in the command text, up to three occurrences
        ''' are removed and every parameter whose SourceColumn matches it is deleted. Nothing
        ''' happens outside _mCA mode or when _deleteText is empty.
        ''' </summary>
        Public Sub RebuildFilter()

            Dim dato() As String
            Dim i As Integer
            Dim comando As String
            Dim columna As String
            Dim j As Integer
            Dim k As Integer
            Dim Msql As String = Me._deleteText

            If Me._mapping = AppConstants.StorageMode._mCA Then
                If Not Msql = "" Then
                    dato = Split(Msql, "VALUES", -1, CompareMethod.Text)
                    comando = Me.DataAdapter.InsertCommand.CommandText
                    j = dato.Length - 1
                    i = 0
                    While i <= j
                        columna = Trim(dato(i))
                        If Not InStr(comando, columna, CompareMethod.Text) = 0 Then
                            ' Each call removes only the first remaining occurrence, so three
                            ' calls remove at most three.
                            comando = Replace(comando, "" & columna & "", "", 1, 1, CompareMethod.Text)
                            comando = Replace(comando, "" & columna & "", "", 1, 1, CompareMethod.Text)
                            comando = Replace(comando, "" & columna & "", "", 1, 1, CompareMethod.Text)
                            comando = Replace(comando, "", "", 1, -1, CompareMethod.Text)

                            k = Me.DataAdapter.InsertCommand.Parameters.Count - 1
                            ' Walking k down from the last index keeps RemoveAt from shifting
                            ' parameters that have not been checked yet.
                            While k >= 0
                                If StrComp(Me.DataAdapter.InsertCommand.Parameters.Item(k).SourceColumn, columna, CompareMethod.Text) = 0 Then
                                    Me.DataAdapter.InsertCommand.Parameters.RemoveAt(k)
                                End If
                                k -= 1
                            End While
                        End If
                        i += 1
                    End While

                    ' The rewritten text is assigned once, after all pieces have been processed.
                    Me.DataAdapter.InsertCommand.CommandText = comando
                End If
            End If

        End Sub

        Public Sub SubscribeRowUpdated(ByVal tipo_conexion As AppConstants.StorageMode)
            ' Each call attaches OnRowUpdated again, so calling this twice runs the handler twice
            ' per updated row.
            AddHandler DataAdapter.RowUpdated, AddressOf OnRowUpdated
        End Sub

        ''' <summary>
        ''' Método que se ejecuta al generarse la inserción de una nueva fila
        ''' </summary>
        Private Sub OnRowUpdated(ByVal sender As System.Object, ByVal e As OleDb.OleDbRowUpdatedEventArgs)

            Dim data As Object

            If e.StatementType = StatementType.Insert Then
                ' @@identity is read on the same connection and in the same transaction as the
                ' insert, because an OleDb command on a connection with a pending transaction
                ' fails unless it carries that transaction.
                With New OleDb.OleDbCommand("select @@identity", e.Command.Connection)
                    .Transaction = e.Command.Transaction
                    data = .ExecuteScalar()
                End With
                ' The new key is written into the row's P_ID column, which must exist in the
                ' table; the status then tells the adapter to skip this row and continue with the
                ' next.
                e.Row.Item("P_ID") = data
                e.Status = UpdateStatus.SkipCurrentRow
            End If
        End Sub

#End Region

#Region "Métodos de acceso a las propiedades"

        Protected Friend ReadOnly Property Adapter() As OleDb.OleDbDataAdapter
            Get
                ' The adapter, builder and generated commands are rebuilt only if DataAdapter is
                ' Nothing.
                If DataAdapter Is Nothing Then
                    ConfigureAdapter()
                End If

                Return Me.DataAdapter
            End Get
        End Property

        Friend Property Connection() As OleDb.OleDbConnection
            Get

                ' A missing connection is created from _connectionString but is not opened.
                If _connection Is Nothing Then
                    Me.CreateConnection()
                End If

                Return _connection
            End Get
            Set(ByVal Value As OleDb.OleDbConnection)
                _connection = Value
                Dim i As Integer

                ' Reading Adapter and Commands here may create them first, so setting a connection
                ' also builds the extra command if it did not exist yet.
                If Not Me.Adapter.InsertCommand Is Nothing Then
                    Me.Adapter.InsertCommand.Connection = Value
                End If

                If Not Me.Adapter.UpdateCommand Is Nothing Then
                    Me.Adapter.UpdateCommand.Connection = Value
                End If

                If Not Me.Adapter.DeleteCommand Is Nothing Then
                    Me.Adapter.DeleteCommand.Connection = Value
                End If

                i = 0
                While i < Me.Commands.Length
                    If Not Me.Commands(i) Is Nothing Then
                        Me.Commands(i).Connection = Value
                    End If
                    i += 1
                End While
            End Set
        End Property

        Friend Property Transaction() As OleDb.OleDbTransaction

            Get
                Return _transaction
            End Get
            Set(ByVal Value As OleDb.OleDbTransaction)

                _transaction = Value
                Dim i As Integer

                ' Reading Adapter first ensures ConfigureAdapter has run, so _commandBuilder is
                ' set before the builder's commands are reached below.
                If Not Me.Adapter Is Nothing AndAlso Not Me.Adapter.InsertCommand Is Nothing Then
                    Me.Adapter.InsertCommand.Transaction = _transaction
                End If

                If Not Me.Adapter Is Nothing AndAlso Not Me.Adapter.UpdateCommand Is Nothing Then
                    Me.Adapter.UpdateCommand.Transaction = _transaction
                End If

                If Not Me.Adapter Is Nothing AndAlso Not Me.Adapter.DeleteCommand Is Nothing Then
                    Me.Adapter.DeleteCommand.Transaction = _transaction
                End If

                ' The builder's own commands receive the transaction as well as the commands
                ' assigned to the adapter.
                Me._commandBuilder.GetUpdateCommand().Transaction = Value
                Me._commandBuilder.GetInsertCommand().Transaction = Value
                Me._commandBuilder.GetDeleteCommand().Transaction = Value

                i = 0
                ' Commands is created on demand if needed, so its command gets the transaction
                ' too.
                While i < Me.Commands.Length

                    Me.Commands(i).Transaction = _transaction

                    i += 1

                End While

            End Set
        End Property

        Protected ReadOnly Property Commands() As OleDb.OleDbCommand()
            Get
                ' The array is built on first access.
                If _commands Is Nothing Then
                    Me.CreateCommands()
                End If

                Return Me._commands
            End Get
        End Property

        Public Property ShouldUpdate() As Boolean
            Get
                ' When true, Save empties the target table before filling it; the constructor sets
                ' it to true.
                Return _isDirty
            End Get
            Set(ByVal Value As Boolean)
                _isDirty = Value
            End Set
        End Property

#End Region

#Region "Métodos de la clase"

        Friend Sub ConfigureAdapter()

            ' Concatenating with an empty string turns a Nothing select text into an empty string.
            DataAdapter = New OleDb.OleDbDataAdapter("" & Me._insertText, Me._connection)

            Me._commandBuilder = New OleDb.OleDbCommandBuilder(DataAdapter)
            ' With SetAllValues False, generated update statements set only the columns that
            ' changed.
            Me._commandBuilder.SetAllValues = False

            If Me._mapping = AppConstants.StorageMode._mCA Then
                Me._commandBuilder.QuotePrefix = ""
                Me._commandBuilder.QuoteSuffix = ""
                ' OverwriteChanges makes the generated update and delete statements match rows by
                ' primary key only, without comparing original values.
                Me._commandBuilder.ConflictOption = ConflictOption.OverwriteChanges
            End If

            ' AddWithKey adds primary key information to the tables the adapter fills, so refilled
            ' rows merge by key.
            DataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            ' Generating the commands reads the select command's schema, so the select text and
            ' connection must be usable when this runs.
            DataAdapter.InsertCommand = Me._commandBuilder.GetInsertCommand()
            DataAdapter.UpdateCommand = Me._commandBuilder.GetUpdateCommand()
            DataAdapter.DeleteCommand = Me._commandBuilder.GetDeleteCommand()
        End Sub

        Private Sub CreateConnection()
            Me._connection = New OleDb.OleDbConnection()
            Me._connection.ConnectionString = Me._connectionString
        End Sub

        ''' <summary>
        ''' Create and set elements of an array of OleDbCommand objects.
        ''' </summary>
        Private Sub CreateCommands()

            ' Create the array of OleDbCommand objects
            ReDim Me._commands(0)

            ' Create a OleDbCommand object.
            Me._commands(0) = New OleDb.OleDbCommand
            ' Going through the Connection property creates a connection when none exists.
            Me._commands(0).Connection = Me.Connection
            Me._commands(0).CommandText = ""

            Me._commands(0).CommandType = CommandType.Text

        End Sub

#End Region

#Region "Métodos de llenado del dataset"

        Public Overridable Function Save(ByVal objfuncion As TypedDataTable) As Integer

            ' Fill returns the number of rows added or refreshed; with ShouldUpdate true the table
            ' is cleared first, so the count is the full result rather than a merge.
            Me.Adapter.SelectCommand = Me.Commands(0)

            If Me.ShouldUpdate Then
                objfuncion.Clear()
            End If

            Return Me.Adapter.Fill(objfuncion)

        End Function

        Public Overridable Function Create() As TypedDataTable

            Me.Adapter.SelectCommand = Me.Commands(0)

            ' Unlike Save, this always starts from a new empty table and returns that table
            ' instead of a count.
            Dim objReturn As New TypedDataTable()

            Me.Adapter.Fill(objReturn)
            Return objReturn

        End Function

        Public Overridable Function Delete(ByVal tabla As TypedDataTable) As Integer

            ' Sends all pending inserts, updates and deletes in the table, not only deletions, and
            ' returns the number of rows affected.
            Return Me.Adapter.Update(tabla)

        End Function

        Public Overridable Function Fill(ByVal datos As DataSet) As Integer

            ' Only the DataSet table named _6t is written back.
            Return Me.Adapter.Update(datos, "_6t")

        End Function

        Public Overridable Function Store(ByVal fila As TypedDataRow) As Integer
            ' Wrapping the single row in an array sends only that row's change.
            Return Me.Adapter.Update(New TypedDataRow() {fila})
        End Function

        Public Overridable Function Update(ByVal dataRows() As DataRow) As Integer

            Try

                ' In _mCA mode with non-empty _deleteText, the insert command is trimmed before
                ' every update, so the listed columns are not sent.
                If Me._mapping = AppConstants.StorageMode._mCA Then

                    If Not Me._deleteText = "" Then

                        Call RebuildFilter()

                    End If

                End If

                Return Me.Adapter.Update(dataRows)

            Catch objException As Exception
                ' Throw without an argument rethrows the same exception and keeps its original
                ' stack trace.
                Throw
            End Try
        End Function

#End Region

    End Class

End Class
