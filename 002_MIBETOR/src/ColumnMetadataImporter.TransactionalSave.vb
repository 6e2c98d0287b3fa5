' Saves the pending changes of a DataSet in one transaction on the active connection, using the
' adapter sessions held per table name. UpdateDataSet checks each session's connection, opens the
' connection if needed, and lends every session the shared connection and transaction with
' AcceptChangesDuringUpdate turned off. It then runs inserts (CollectAdded), FillTables and
' deletes (CollectDeleted), gathering the rows each step sent. After commit only those rows accept
' their changes; on failure the transaction is rolled back and the rows are restored. The Finally
' block gives each session back its own connection and re-enables the adapters it changed.
Option Compare Text

Partial Friend Class ColumnMetadataImporter
    Partial Friend Class DataSetUpdater

        ''' <summary>
        ''' Walks _tableNames in array order and skips empty names and names with no session. For
        ''' each table it selects the Added rows, sorted by the first primary key column, and sends
        ''' them through the session. It returns the total count the sessions report, and appends
        ''' the sent rows to by so the caller can accept them later. Every table reached needs at
        ''' least one primary key column, because PrimaryKey(0) is read unconditionally.
        ''' </summary>
        Private Function CollectAdded(ByVal [as] As DataSet, ByVal by As List(Of TypedDataRow)) As Integer
            Dim do1 As Integer = 0

            Dim for1 As AdapterSession
            Dim table1 As TypedDataTable
            Dim rows1() As TypedDataRow

            For i As Integer = 0 To UBound(_tableNames)
                If _tableNames(i) <> "" Then
                    If _adapters.ContainsKey(_tableNames(i)) Then
                        table1 = CType([as].Tables(_tableNames(i)), TypedDataTable)
                        for1 = _adapters(_tableNames(i))

                        If for1 IsNot Nothing Then
                            rows1 = CType(table1.Select(Nothing, table1.PrimaryKey(0).ColumnName, DataViewRowState.Added), TypedDataRow())

                            If rows1 IsNot Nothing AndAlso rows1.Length > 0 Then
                                do1 += for1.Update(rows1)

                                by.AddRange(rows1)
                            End If
                        End If
                    End If
                End If
            Next

            Return do1
        End Function

        ''' <summary>
        ''' Unlike CollectAdded, this follows the enumeration order of _adapters rather than
        ''' _tableNames, and it does not skip keys by name. It sends Deleted rows and records them
        ''' in by.
        ''' </summary>
        Private Function CollectDeleted(ByVal [as] As DataSet, ByVal by As List(Of TypedDataRow)) As Integer

            Dim return1 As Integer = 0

            For Each kv1 As KeyValuePair(Of String, AdapterSession) In _adapters
                If kv1.Value IsNot Nothing Then
                    Dim table1 As TypedDataTable = CType([as].Tables(kv1.Key), TypedDataTable)
                    Dim rows1() As TypedDataRow = CType(table1.Select(Nothing, table1.PrimaryKey(0).ColumnName, DataViewRowState.Deleted), TypedDataRow())

                    If rows1 IsNot Nothing AndAlso rows1.Length > 0 Then
                        return1 += kv1.Value.Update(rows1)

                        by.AddRange(rows1)
                    End If
                End If
            Next

            Return return1

        End Function

        ''' <summary>
        ''' Keeps the rows of [as] that are not already in by, in their original order. Null or
        ''' empty input comes back unchanged. For example, [as] = {r1, r2, r3} and by = {r2} gives
        ''' {r1, r3}. List.Contains uses row equality, which for DataRow is reference identity.
        ''' </summary>
        Private Function DistinctRows(ByVal [as]() As TypedDataRow, ByVal by As List(Of TypedDataRow)) As TypedDataRow()
            If [as] IsNot Nothing AndAlso [as].Length >= 1 Then
                Dim list1 As New List(Of TypedDataRow)

                Dim row1 As TypedDataRow

                For i As Integer = 0 To [as].Length - 1
                    row1 = [as](i)

                    If by Is Nothing OrElse by.Count < 1 OrElse Not by.Contains(row1) Then
                        list1.Add(row1)
                    End If
                Next

                Return list1.ToArray
            End If

            Return [as]
        End Function

        ''' <summary>
        ''' Compared with Options in UpdateDataSet, Commit runs FillTables before the inserts; None
        ''' runs it after them.
        ''' </summary>
        Public Enum LoadOptions
            None
            Commit
        End Enum

        ''' <summary>
        ''' Fonction assurant la sauvegarde du jeu de données <paramref name="as"/>.
        ''' </summary>
        ''' <param name="as">Le jeu de données à sauvegarder.</param>
        ''' <returns>Une copie du jeu de données sauvegardé, ou <c>Nothing</c> s'il ne contient aucune modification.</returns>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Overridable Function UpdateDataSet([as] As DataSet) As DataSet

            If [as] Is Nothing Then Throw New ArgumentNullException("as")
            ' Inutile de tenter une mise à jour si le jeu d'enregistrements ne contient
            '   aucune modification.
            If Not [as].HasChanges() Then Return Nothing

            For Each kv1 As KeyValuePair(Of String, AdapterSession) In _adapters
                ' Every non-null session must pass IsConnectionMatch before anything is opened or
                ' changed; otherwise an ArgumentException is thrown with nothing yet modified.
                If kv1.Value IsNot Nothing AndAlso Not IsConnectionMatch(kv1.Value.Connection) Then Throw New ArgumentException("")
            Next

            Dim connection1 As IDbConnection
            Dim transaction1 As IDbTransaction
            Dim opened1 As Boolean

            Dim list_df_deleted As List(Of TypedDataRow)
            Dim list_df_added As List(Of TypedDataRow)

            Dim list_ad As List(Of Common.DataAdapter)
            Dim list_cc As Dictionary(Of Object, IDbConnection)

            Dim action_count As Integer
            Dim backup1 As DataSet
            Dim copy1 As DataSet = Nothing

            connection1 = ActiveConnection

            If connection1 Is Nothing Then Throw New ApplicationException("")

            opened1 = False

            ' A Broken connection is closed first so that the Closed test below reopens it.
            If (connection1.State And ConnectionState.Broken) = ConnectionState.Broken Then
                connection1.Close()
            End If

            If connection1.State = ConnectionState.Closed Then
                connection1.Open()
                ' Marks that this call opened the connection, so Finally closes only a connection
                ' it opened itself; a connection the caller left open stays open.
                opened1 = True
            End If

            transaction1 = connection1.BeginTransaction()

            If transaction1 Is Nothing Then Throw New ApplicationException("")

            list_df_deleted = New List(Of TypedDataRow)
            list_df_added = New List(Of TypedDataRow)

            list_ad = New List(Of Common.DataAdapter)
            list_cc = New Dictionary(Of Object, IDbConnection)

            action_count = 0

            backup1 = Nothing

            ' When IsActive is set, a full snapshot is merged into a new DataSet so the catch
            ' block can restore every row and row state.
            If IsActive Then
                backup1 = New DataSet()
                backup1.Merge([as])
            End If

            Try
                For Each kv1 As KeyValuePair(Of String, AdapterSession) In _adapters
                    If kv1.Value IsNot Nothing Then
                        ' Records each session's own connection for restoration in Finally. Add
                        ' throws if the same session object is registered under two table names,
                        ' and that exception is handled by the rollback path.
                        list_cc.Add(kv1.Value, kv1.Value.Connection)

                        ' The active connection must really be an OleDbConnection, or this cast
                        ' fails inside the Try and the save is rolled back.
                        kv1.Value.Connection = CType(connection1, OleDb.OleDbConnection)
                        kv1.Value.Transaction = CType(transaction1, OleDb.OleDbTransaction)

                        ' With this flag off, rows keep their Added/Deleted state after Update, so
                        ' nothing is accepted before the commit succeeds. Only adapters that had
                        ' it on are listed, so Finally restores just those.
                        If kv1.Value.Adapter.AcceptChangesDuringUpdate Then
                            kv1.Value.Adapter.AcceptChangesDuringUpdate = False
                            list_ad.Add(kv1.Value.Adapter)
                        End If
                    End If
                Next

                If Options = LoadOptions.Commit Then
                    action_count += FillTables([as], list_df_deleted, list_df_added)
                    action_count += CollectAdded([as], list_df_added)
                Else
                    action_count += CollectAdded([as], list_df_added)
                    action_count += FillTables([as], list_df_deleted, list_df_added)
                End If

                ' Deletes always run last, after both insert passes.
                action_count += CollectDeleted([as], list_df_deleted)

                transaction1.Commit()

                ' The copy is taken after commit but before AcceptChanges, so the returned DataSet
                ' still carries the row states that were saved.
                copy1 = [as].Copy()

                ' Only the collected rows are accepted. Deleted rows are detached by
                ' AcceptChanges, and Added rows become Unchanged.
                If list_df_added.Count > 0 Then
                    Dim rows1() As TypedDataRow = New TypedDataRow(list_df_added.Count - 1) {}
                    list_df_added.CopyTo(rows1)

                    Dim i As Integer = 0

                    Do While i < rows1.Length
                        rows1(i).AcceptChanges()

                        i += 1
                    Loop
                End If

                If list_df_deleted.Count > 0 Then
                    Dim rows1() As TypedDataRow = New TypedDataRow(list_df_deleted.Count - 1) {}
                    list_df_deleted.CopyTo(rows1)

                    Dim i As Integer = 0

                    Do While i < rows1.Length
                        rows1(i).AcceptChanges()

                        i += 1
                    Loop
                End If

            Catch ex As Exception
                '
                ' Traiter une exception ici : revide les enregistrements concernés des
                '   modifications que ce traitement leur a appliqué.
                '
                transaction1.Rollback()

                ' With a snapshot, the whole DataSet is rebuilt from it. Without one, only the
                ' collected added rows are reset to Added so a later save inserts them again;
                ' collected deleted rows are left as they are.
                If IsActive Then
                    [as].Clear()
                    [as].Merge(backup1)
                ElseIf list_df_added.Count > 0 Then
                    Dim rows1() As TypedDataRow = New TypedDataRow(list_df_added.Count - 1) {}
                    list_df_added.CopyTo(rows1)

                    Dim i As Integer = 0

                    Do While i < rows1.Length
                        rows1(i).AcceptChanges()
                        rows1(i).SetAdded()

                        i += 1
                    Loop
                End If

                ' Re-raises the failure to the caller after rollback and restoration.
                Throw ex

            Finally
                ' Closing happens before the sessions get their connections back, and only when
                ' this call opened the connection.
                If opened1 Then
                    connection1.Close()
                End If

                '
                ' Restaurer les connexions affectées aux objets cibles.
                '
                For Each kv1 As KeyValuePair(Of String, AdapterSession) In _adapters
                    ' Sessions missing from list_cc were never swapped, for example when an
                    ' exception occurred partway through the loop, so they are left untouched.
                    If kv1.Value IsNot Nothing AndAlso list_cc.ContainsKey(kv1.Value) Then
                        kv1.Value.Connection = CType(list_cc(kv1.Value), OleDb.OleDbConnection)
                        kv1.Value.Transaction = Nothing
                    End If
                Next

                If list_ad.Count > 0 Then
                    Dim adapters1() As Common.DataAdapter = New Common.DataAdapter(list_ad.Count - 1) {}
                    list_ad.CopyTo(adapters1)

                    For i As Integer = 0 To adapters1.Length - 1
                        adapters1(i).AcceptChangesDuringUpdate = True
                    Next
                End If
            End Try

            ' Nothing when there were no changes; otherwise the copy taken right after commit.
            Return copy1

        End Function

        ''' <summary>
        ''' Indique si la connexion <paramref name="as"/> correspond à la connexion active.
        ''' </summary>
        ''' <param name="as">La connexion à comparer.</param>
        ''' <returns><c>Vrai</c> si la connexion correspond ou si aucune comparaison n'est nécessaire, <c>Faux</c> sinon.</returns>
        Protected Overridable Function IsConnectionMatch(ByVal [as] As IDbConnection) As Boolean

            ' Any of the first three cases means no comparison is made. Only when both connections
            ' exist is the connection string compared ordinally and case-sensitively, despite
            ' Option Compare Text. For example, "Provider=X" against "provider=X" returns False.
            If _connection IsNot Nothing Then
                Return True

            ElseIf ActiveConnection Is Nothing Then
                Return True

            ElseIf [as] Is Nothing Then
                Return True

            ElseIf String.Equals(ActiveConnection.ConnectionString, [as].ConnectionString, StringComparison.Ordinal) Then
                Return True

            Else
                Return False
            End If

        End Function

    End Class

    Partial Friend Class AdapterSession

        ''' <summary>
        ''' WithEvents lets Handles clauses in this class react to the adapter's events.
        ''' </summary>
        Private WithEvents DataAdapter As OleDb.OleDbDataAdapter

        Private _connection As OleDb.OleDbConnection
        Private _transaction As OleDb.OleDbTransaction

        Private _commands() As OleDb.OleDbCommand

        Private _isDirty As Boolean

        Private _commandBuilder As OleDb.OleDbCommandBuilder

        Private _connectionString As String
        Private _insertText As String
        Private _updateText As String
        Private _deleteText As String

        Private _mapping As AppConstants.StorageMode

        Private _batchSize As Integer

    End Class

End Class
