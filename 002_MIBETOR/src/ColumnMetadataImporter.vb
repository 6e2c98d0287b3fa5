' Runs SQL over a shared OleDb connection and keeps a DataSet's tables in step with it, by loading
' source schemas and column metadata and by clearing or discarding rows. Every database method
' checks whether the connection is already open, opens it if not, and in a Finally closes only a
' connection it opened itself, so a caller's open connection stays open. Bulk DataSet changes are
' wrapped between SuspendRowEvents and ResumeRowEvents. Option Compare Text makes string
' comparisons such as the tableName test case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Runtime.CompilerServices

Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Shared by every method here; tables are looked up in it either by index or by name.
    ''' </summary>
    Private _dataSet As DataSet

    'taken from dataset conn instance
    Public Function GetTableNameAt(ByVal index As Integer) As String
        ' Any failure, such as an out-of-range index, yields an empty string instead of an
        ' exception.
        Try
            Return _dataSet.Tables(index).TableName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Function TestQuery(ByVal sql As String) As Boolean

        'isOpen will tell if the connection is already open
        'and we will not close the connection in that scenario

        Dim isOpen As Boolean = False

        Dim command As OleDbCommand
        ' The bitwise And tests only the Open flag; isOpen then decides whether the Finally below
        ' closes the connection.
        If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then isOpen = True
        If Not isOpen Then
            Try
                _connection.Open()
            Catch ex As Exception
                ' A failure to open is reported as False rather than thrown.
                Return False
            End Try
        End If
        command = New OleDbCommand
        Try
            command.Connection = _connection
            command.CommandText = [Module].u(Of String)(-619152906) & sql

            ' The scalar result is discarded; only whether execution succeeds matters.
            command.ExecuteScalar()

            command.Dispose()
            Return True
        Catch ex As Exception
            Return False

        Finally
            ' This runs on both the True and False return paths.
            If Not isOpen Then _connection.Close()
        End Try


    End Function

    Public Sub RejectChangesAndClear()
        If _dataSet.HasChanges() Then
            ' Events stay suspended while rejecting changes, and the Finally resumes them even if
            ' RejectChanges fails, whose exception is swallowed.
            SuspendRowEvents()

            Try
                _dataSet.RejectChanges()
            Catch ex As Exception
            Finally
                ResumeRowEvents()
            End Try
        End If
        ' The table at index 1 is cleared whether or not there were changes, so the DataSet needs
        ' at least two tables.
        _dataSet.Tables(1).Clear()
    End Sub


    Public Sub ExecuteCommand(ByVal sql As String)

        Dim isOpen As Boolean = False
        ' Unlike TestQuery, a failure to open propagates to the caller.
        If (_connection.State And ConnectionState.Open) <> ConnectionState.Open Then
            _connection.Open()
        Else
            isOpen = True
        End If

        Try
            Dim command As New OleDbCommand(sql, _connection)
            command.ExecuteNonQuery()

        Catch ex As Exception
            Throw
        Finally
            If Not isOpen Then _connection.Close()
        End Try

    End Sub

    Public Function ExecuteScalarQuery(ByVal sql As String) As Object
        Dim isOpen As Boolean = False
        Dim result As Object
        If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then isOpen = True
        If Not isOpen Then _connection.Open()
        Try
            ' Using disposes the command before the result is returned.
            Using command As New OleDbCommand(sql, _connection)
                result = command.ExecuteScalar()
            End Using
            Return result
        Catch ex As Exception
            Throw
        Finally
            If Not isOpen Then _connection.Close()
        End Try

    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Function GetDataTable(ByVal sql As String, ByVal tableName As String) As TypedDataTable

        Dim command As OleDbCommand = Nothing
        Dim dataTable As TypedDataTable = Nothing
        Dim isOpen As Boolean = False

        If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then isOpen = True

        If Not isOpen Then
            Try
                _connection.Open()
            Catch ex As Exception
                ' The open failure is wrapped, keeping the original as the inner exception.
                Throw New ApplicationException([Module].w(Of String)(356347625), ex)
            End Try
        End If

        Try
            command = New OleDbCommand(sql, _connection)
            dataTable = New TypedDataTable
            dataTable.Load(command.ExecuteReader())

        Catch ex As Exception
            Throw
        Finally
            If Not isOpen Then _connection.Close()
        End Try

        ' A Nothing name also compares equal to "", so the table keeps its default name in both
        ' cases.
        If tableName <> "" Then
            dataTable.TableName = tableName
        End If

        Return dataTable
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Sub LoadTableSchema(tableSpec As Object)

        Dim tableName As String
        ' For example, 2 or "2" resolves to the name of the table at index 2, and an index out of
        ' range resolves to "".
        If IsNumeric(tableSpec) Then
            tableName = GetTableNameAt(CInt(tableSpec))
        Else
            tableName = CStr(tableSpec)
        End If

        SuspendRowEvents()

        Try

            ' The adapter is found by the resolved name and adds the source schema to _dataSet
            ' under that name.
            _updater(tableName).Adapter.FillSchema(_dataSet, SchemaType.Source, tableName)
            Dim table As TypedDataTable
            table = CType(CallByName(_dataSet.Tables, [Module].t(Of String)(1527036866), CallType.Get, tableSpec), TypedDataTable)
            Try
                ' Receives the original tableSpec, which can be an index, not the resolved name.
                ImportColumnMetadata(tableSpec)
            Catch ex As Exception
                Throw
            End Try

        Catch ex As Exception
            Throw
        Finally
            ResumeRowEvents()
        End Try

    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub ClearTableRows(ByVal tableSpec As Object)

        SuspendRowEvents()
        Try
            Dim table As TypedDataTable
            Try
                ' The late-bound call passes tableSpec as an argument, so an index or a name both
                ' work; a Nothing result is skipped.
                table = CType(CallByName(_dataSet.Tables, [Module].s(Of String)(-1085175655), CallType.Get, tableSpec), TypedDataTable)
                If table IsNot Nothing Then
                    table.Rows.Clear()
                End If

            Catch ex As Exception
                Throw New ApplicationException([Module].s(Of String)(-568165010), ex)
            End Try
        Finally
            ResumeRowEvents()
        End Try
    End Sub


    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub ResetDataSet()

        SuspendRowEvents()
        ' Removes rows from all tables but keeps their schemas.
        _dataSet.Clear()
        QueryView([Module].w(Of String)(-598948981), "", "", True, True)
        ResumeRowEvents()

    End Sub


End Class
