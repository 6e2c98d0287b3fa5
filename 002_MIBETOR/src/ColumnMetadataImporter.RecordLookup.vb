Option Compare Text

Imports System.Data.OleDb
Imports System.Runtime.CompilerServices

Partial Friend Class ColumnMetadataImporter

   ''' <summary>
   ''' Indexes handed to the default Item property in FillRowValues, which looks up a column name in
   ''' _columnNames and reads it from the first row of a data set table; the values read become
   ''' field values of new rows.
   ''' </summary>
   Private FirstColumnIndex, SecondColumnIndex As Integer

   ''' <summary>
   ''' Builds a DataView for a table given by index, which GetTableNameAt resolves, or by name. With
   ''' reload set, it first queries the database and fills either the data set's table or a new
   ''' standalone table; without reload, it only filters and sorts the table already cached in the
   ''' data set.
   ''' </summary>
   <MethodImpl(MethodImplOptions.NoInlining)>
   Public Function QueryView(ByVal tableRef As Object, ByVal filter As String, ByVal sort As String, ByVal reload As Boolean, ByVal intoDataSet As Boolean) As DataView
      Dim result As DataView

      Try
         Dim tableName, sql As String
         Dim adapter As OleDbDataAdapter
         Dim view As DataView
         If IsNumeric(tableRef) Then
            tableName = GetTableNameAt(CInt(tableRef))
         Else
            tableName = CStr(tableRef)
         End If
         ' Row events stay suspended while the adapter fills the table, so ValidateRowChange does
         ' not run for each loaded row.
         If reload Then
            SuspendRowEvents()
            sql = "SELECT * FROM " & tableName
            If filter <> "" Then
               sql = sql & "" & filter
            End If
            adapter = New OleDbDataAdapter(sql, _connection)
            ' intoDataSet picks where the rows land: the shared _dataSet table, which other
            ' methods read, or a detached TypedDataTable that only this view holds.
            If intoDataSet Then
               ClearTableRows(tableName)
               adapter.Fill(_dataSet, tableName)
               view = New DataView(_dataSet.Tables(tableRef), filter, sort, DataViewRowState.CurrentRows)
            Else
               Dim table As New TypedDataTable(New DataTable(tableName))
               adapter.Fill(table)
               view = New DataView(table, filter, sort, DataViewRowState.CurrentRows)
            End If
         Else
            view = New DataView(_dataSet.Tables(tableRef), filter, sort, DataViewRowState.CurrentRows)
         End If
         result = view

      Catch ex As Exception
         ' Any failure, from the query or from building the view, reaches the caller as an
         ' ApplicationException that carries the original exception.
         Throw New ApplicationException("erreur sql", ex)
      Finally
         ' Resumes only when reload is set, matching the suspend above, so the _history stack
         ' stays balanced.
         If reload Then
            ResumeRowEvents()
         End If
      End Try

      Return result

   End Function

   ''' <summary>
   ''' Loads the record matching key from the database into the data set table, then finds it there
   ''' through the table's primary key with Rows.Find.
   ''' </summary>
   <MethodImpl(MethodImplOptions.NoInlining)>
   Friend Function FindRecord(ByVal tableRef As Object, ByVal keyColumn As String, ByVal key As Object) As TypedDataRow
      Dim result As TypedDataRow
      Dim tableName As String
      Dim row As TypedDataRow

      If IsNumeric(tableRef) Then
         tableName = GetTableNameAt(CInt(tableRef))
      Else
         tableName = DirectCast(tableRef, String)
      End If

      SuspendRowEvents()
      Try
         Dim sql As String
         sql = "SELECT * FROM " & tableName
         ' A column kind of 0 takes the key as text. Any other kind treats it as a number, and 0
         ' or -1 add no key condition. -1 is the new-record key that LookupRecord passes.
         If GetColumnKind(tableName, keyColumn) = 0 Then
            If key <> "" Then
               sql = sql & "" & keyColumn & "" & key & ""
            End If
         Else
            If key <> 0 Then
               If key <> -1 Then
                  sql = sql & "" & keyColumn & "" & CStr(key)
               End If
            End If
         End If
         ' Fill returns the number of rows the query brought back, and the data set table keeps
         ' rows from earlier loads.
         Dim count As Integer = New OleDbDataAdapter(sql, _connection).Fill(_dataSet, tableName)
         row = CType(CType(_dataSet.Tables(tableName), TypedDataTable).Rows.Find(key), TypedDataRow)
         ' A row still held in memory that the database no longer returned is dropped from the
         ' table, and Nothing is returned.
         If count = 0 And row IsNot Nothing Then
            row.Table.Rows.Remove(row)
            result = Nothing
         Else
            result = row
         End If
      Catch ex As Exception
         Throw New ApplicationException("erreur sql", ex)
      Finally
         ResumeRowEvents()
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Returns a new detached row prepared by FillRowValues when the key is the new-record key for
   ''' the column kind: empty for kind 0, -1 for _Lc or _laA. Otherwise it returns the cached row,
   ''' or the row FindRecord loads.
   ''' </summary>
   <MethodImpl(MethodImplOptions.NoInlining)>
   Public Function LookupRecord(ByVal tableRef As Object, ByVal key As Object) As TypedDataRow
      Dim result As TypedDataRow
      Dim table As TypedDataTable = CType(_dataSet.Tables(tableRef), TypedDataTable)
      Dim row As TypedDataRow
      Dim kind As AppConstants.ColumnKind

      Try
         row = Nothing
         kind = CType(GetColumnKind(tableRef, GetKeyColumnName(tableRef)), AppConstants.ColumnKind)
         If kind = 0 Then
            If key = "" Then
               row = CType(table.NewRow(), TypedDataRow)
            End If
         ElseIf kind = AppConstants.ColumnKind._Lc OrElse kind = AppConstants.ColumnKind._laA Then
            If key = -1 Then
               row = CType(table.NewRow(), TypedDataRow)
            End If
         End If
         If row IsNot Nothing Then
            result = FillRowValues(row)
            Return result
         End If
      Catch ex As Exception
         result = Nothing
         Return result
      End Try

      Try
         row = CType(table.Rows.Find(key), TypedDataRow)
         If row Is Nothing Then
            Dim keyColumn As String = GetKeyColumnName(tableRef)
            result = FindRecord(tableRef, keyColumn, key)
         Else
            result = row
         End If
      Catch ex As Exception
         result = Nothing
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Puts starting values into a detached row. Each edit runs inside BeginEdit/EndEdit with row
   ''' events suspended, and the row is returned even when a step fails.
   ''' </summary>
   <MethodImpl(MethodImplOptions.NoInlining)>
   Private Function FillRowValues(ByVal row As TypedDataRow) As TypedDataRow
      Dim table As TypedDataTable
      Dim tableName As String

      If row Is Nothing Then
         Return Nothing
      End If

      table = CType(row.Table, TypedDataTable)
      tableName = table.TableName

      Dim isNew As Boolean = (row.RowState And DataRowState.Detached) = DataRowState.Detached
      SuspendRowEvents()
      row.BeginEdit()
      Try
         For Each column As DataColumn In table.Columns
            ' Defaults apply only to new rows, and only to columns that are neither AutoIncrement
            ' nor ReadOnly and that have a value stored under KeyName.
            If Not column.AutoIncrement AndAlso Not column.ReadOnly AndAlso isNew AndAlso column.ExtendedProperties.ContainsKey(KeyName) Then
               Dim value As String = CStr(column.ExtendedProperties(KeyName))
               If value <> "" Then
                  ' A default that cannot be converted for its column is skipped, and the column
                  ' keeps its current value.
                  Try
                     If column.DataType Is GetType(Date) Then
                        If StrComp(value, "", CompareMethod.Text) <> 0 Then
                           row(column.ColumnName) = CDate(value)
                        Else
                           row(column.ColumnName) = Today.Date
                        End If
                     Else
                        row(column.ColumnName) = value
                     End If
                  Catch ex As Exception
                  End Try
               End If
            End If
         Next

         ' The table name chooses which fixed values to write. Two of the branches also copy a
         ' value read through Me at FirstColumnIndex or SecondColumnIndex.
         If (row.RowState And DataRowState.Detached) = DataRowState.Detached Then
            If StrComp(tableName, "", CompareMethod.Text) = 0 Then
               row("") = AppConstants._K0._r6
               row("") = Today.Date
               row("") = Today.Date
               row("") = Me(CShort(FirstColumnIndex))
            ElseIf StrComp(tableName, "", CompareMethod.Text) = 0 Then
               row("") = AppConstants._K0._r6
               row("") = Me(CShort(SecondColumnIndex))
            ElseIf StrComp(tableName, "", CompareMethod.Text) = 0 Then
               row("") = AppConstants.MissingValues._nf
               row("") = Today.Date
            ElseIf StrComp(tableName, "", CompareMethod.Text) = 0 Then
               row("") = Today.Date
               row("") = Today.Date
            End If
         End If
      Catch ex As Exception
      Finally
         row.EndEdit()
         ResumeRowEvents()
      End Try

      Return row
   End Function

End Class
