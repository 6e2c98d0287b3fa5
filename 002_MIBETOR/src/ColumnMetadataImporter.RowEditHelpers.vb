' Helpers on the partial class that edit typed DataSet rows while their RowChanging and
' RowDeleting validation handlers are detached, adjust numeric fields and status values, and run
' SUM queries over the class's OleDb connection. SuspendRowEvents and ResumeRowEvents must be
' called in pairs, because they share the _history stack and the _isDirty flag. The indexed Item
' property, RowCount, TryGetRecord and TryUpdateRecord all read or write the first row of a table,
' using column names looked up by index in the key collections.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Class ColumnMetadataImporter
	Private _sourcePath As String
	''' <summary>
	''' Holds one saved _isDirty value for each open SuspendRowEvents call; ResumeRowEvents pops it,
	''' so unbalanced calls corrupt the handler state.
	''' </summary>
	Private _history As Stack
	Private _recordCount As Integer
	Private _firstColumn As Integer
	Private _commandHandle As Integer
	Private _objectHandle As Integer

	''' <summary>
	''' True while ValidateRowChange is attached to the named tables.
	''' </summary>
	Private _isDirty As Boolean
	''' <summary>
	''' Maps an index, stored as a string key, to the column that Item reads and writes.
	''' </summary>
	Private _columnNames As Collection
	''' <summary>
	''' Maps an index, as a string key, to the column read as the integer value; _columnValues gives
	''' the matching text column.
	''' </summary>
	Private _detailValues As Collection
	Private _columnValues As Collection

	''' <summary>
	''' Only the outermost call detaches the handlers; a nested call pushes False. For example, with
	''' the flag True: the outer call pushes True and detaches, the inner call pushes False, the
	''' inner Resume pops False and does nothing, and the outer Resume pops True and reattaches.
	''' </summary>
	Private Sub SuspendRowEvents()
		_history.Push(_isDirty)
		If _isDirty Then
			_isDirty = False
			For Each table As TypedDataTable In _dataSet.Tables
				If StrComp(table.TableName, "", CompareMethod.Text) <> 0 Then
					RemoveHandler table.RowChanging, AddressOf ValidateRowChange
					RemoveHandler table.RowDeleting, AddressOf ValidateRowChange
				End If
			Next
		End If
	End Sub

	Private Sub ResumeRowEvents()
		_isDirty = CBool(_history.Pop())
		If _isDirty Then
			For Each table As TypedDataTable In _dataSet.Tables
				If StrComp(table.TableName, "", CompareMethod.Text) <> 0 Then
					AddHandler table.RowChanging, AddressOf ValidateRowChange
					AddHandler table.RowDeleting, AddressOf ValidateRowChange
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Returns True on every path that does not throw. The worksheet prefix, an empty name or a
	''' missing row leave the data unchanged.
	''' </summary>
	Private Function TrySetValue(ByVal name As String, ByVal amount As Object) As Boolean
		If StrComp(name, ExcelExportHelper.WorksheetPrefix, CompareMethod.Text) = 0 Then Return True
		If name = "" Then Return True
		Dim row As TypedDataRow = LookupRecord(_objectHandle, name)
		If row Is Nothing Then Return True
		Try
			row.BeginEdit()
			' The amount is added only when the tested field equals zero. If the PreventNegative
			' setting is 1, a sum below zero throws before anything is written.
			If row("") = 0 Then
				If IsDBNull(row("")) Then row("") = 0
				If ExcelExportHelper.ReportConfigs(_sourcePath).LoadValue(AppConstants.SettingKey2.PreventNegative) = 1 Then
					If row("") + amount < 0 Then Throw New Exception(name & "bad _0JGS")
				End If
				row("") = row("") + amount
			End If
		Catch ex As Exception
			Throw
		Finally
			' EndEdit runs in Finally, so the edit is closed even when the negative check throws.
			row.EndEdit()
		End Try
		Return True
	End Function

	''' <summary>
	''' Fills a row from LookupRecord with the amount, zeroes, the description, the file extension
	''' and the current time. Validation handlers are detached throughout, and any failure is
	''' rethrown as an ApplicationException carrying the extension and the original message.
	''' </summary>
	Private Function AddRecord(ByVal amount As Decimal, ByVal description As String) As Boolean
		SuspendRowEvents()

		Dim row As TypedDataRow = LookupRecord(_batchIndex, -1)
		If (row.RowState And DataRowState.Detached) = DataRowState.Detached Then row.Table.Rows.Add(row)
		Try
			row.BeginEdit()
			row("") = amount
			row("") = amount
			row("") = 0
			row("") = ""
			row("") = ""
			row("") = description
			row("") = ExcelExportHelper.FileExtension
			row("") = Now
			row("") = Now
			row.EndEdit()
		Catch ex As Exception
			Throw New ApplicationException("1CIRP" & ExcelExportHelper.FileExtension & " (_cmp)=" & ex.Message)
		Finally
			' Runs even on failure, which keeps the _history stack balanced.
			ResumeRowEvents()
		End Try
		Return True
	End Function

	''' <summary>
	''' Handlers stay attached here, so validation fires. DBNull fields are set to 0 before the
	''' additions, so a null field plus an amount of 5 gives 5. The date stamp has no time part.
	''' </summary>
	Private Function UpdateRecord(ByVal name As String, ByVal amount As Object, _
		ByVal otherAmount As Object) As Boolean
		Dim row As TypedDataRow = LookupRecord(_recordCount, name)
		If row Is Nothing Then Return True
		If (row.RowState And DataRowState.Detached) = DataRowState.Detached Then row.Table.Rows.Add(row)
		row.BeginEdit()
		If IsDBNull(row("")) Then row("") = 0
		If IsDBNull(row("")) Then row("") = 0
		row("") = row("") + amount
		row("") = row("") + otherAmount
		row("") = Today
		row.EndEdit()
		Return True
	End Function

	''' <summary>
	''' Example: with fields of 60 and 40 and an amount of 40, the total is 100 and the remainder is
	''' 0, so the status is set to Settled. Any other remainder gives Outstanding. The method
	''' returns True or throws.
	''' </summary>
	Private Function FillRowFields(ByVal row As TypedDataRow, ByVal amount As Object) As Boolean
		Dim total As Decimal
		Dim remaining As Decimal
		Dim result As Boolean = False
		Try
			row.BeginEdit()
			total = CDec(row("") + amount)
			remaining = CDec(row("") - amount)
			row("") = total
			row("") = remaining
			If remaining = 0 Then
				row("") = AppConstants.MissingValues.Settled
			Else
				row("") = AppConstants.MissingValues.Outstanding
			End If
			result = True
		Catch ex As Exception
			Throw
		Finally
			row.EndEdit()
		End Try

		Return result
	End Function

	''' <summary>
	''' Writes newValue into the rows matching the key in two tables. The second table is updated
	''' only if the first update succeeded.
	''' </summary>
	Private Function RemoveRecord(ByVal key As String, ByVal newValue As String) As Boolean
		Dim fieldName As String = String.Empty
		Dim ok As Boolean = DeleteMatchingRows(ContextId, fieldName, newValue, fieldName, key, True)
		If ok Then ok = DeleteMatchingRows(_firstColumn, "", newValue, "", key, True)
		Return ok
	End Function

	Private Function DeleteMatchingRows(ByVal tableIndex As Integer, ByVal columnName As String, ByVal newValue As String, _
		ByVal filterColumn As String, ByVal filterValue As String, ByVal exactMatch As Boolean) As Boolean
		Try

			SuspendRowEvents()
			Dim view As DataView = QueryView(tableIndex, filterColumn & "" & filterValue & "", _
				"", exactMatch, True)
			If view Is Nothing Then Return True
			' Counting down keeps the indexes valid if an edited row drops out of the filtered
			' view.
			Dim i As Integer = view.Count - 1
			While i >= 0
				Dim rowView As DataRowView = view(i)
				rowView(columnName) = newValue
				i -= 1
			End While
		Catch ex As Exception
			' Errors are swallowed and reported as False; the Finally block still resumes events.
			Return False
		Finally
			ResumeRowEvents()
		End Try
		Return True
	End Function

	Private Function QueryScalarDecimal(ByVal column As String) As Decimal
		Dim result As Object
		Dim sql As String
		Dim useBrackets As Boolean
		Dim wasOpen As Boolean = False
		' Column names are bracketed only in Database storage mode.
		useBrackets = _mode = AppConstants.StorageMode.Database
		sql = "SELECT DISTINCT sum(" & ExcelExportHelper.FormatCellValue(column, 0, useBrackets, False) & ") " & _
			"FROM {0} WHERE " & ExcelExportHelper.FormatCellValue(AppModule.CommandSuffix, 0, useBrackets, False)

		' A connection that was already open is left open; one opened here is closed in Finally.
		If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then
			wasOpen = True
		Else
			Try
				_connection.Open()
			Catch ex As Exception
				Throw
			End Try
		End If
		Try
			Using command As New OleDbCommand(sql, _connection)
				result = command.ExecuteScalar()
			End Using
			' A SUM over no rows yields DBNull, which is returned as 0.
			If IsDBNull(result) Then
				Return 0
			Else
				Return CDec(result)
			End If
		Catch ex As Exception
			Throw New Exception("1CU79" & ex.Message)
		Finally
			If Not wasOpen Then
				_connection.Close()
			End If
		End Try
	End Function

	Private Function QueryDecimalValue(ByVal column As String) As Decimal
		Dim result As Object
		Dim sql As String
		Dim wasOpen As Boolean = False
		sql = "SELECT DISTINCT sum(" & ExcelExportHelper.FormatCellValue(column, 0, _mode = AppConstants.StorageMode.Database, False)

		' Unlike QueryScalarDecimal, a failure to open the connection is also wrapped with the
		' error code here.
		Try
			If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then
				wasOpen = True
			Else
				Try
					_connection.Open()
				Catch ex As Exception
					Throw
				End Try
			End If
			Using command As New OleDbCommand(sql, _connection)
				result = command.ExecuteScalar()
			End Using
			If IsDBNull(result) Then
				Return 0
			Else
				Return CDec(result)
			End If
		Catch ex As Exception
			Throw New Exception("1CC8" & ex.Message)
		Finally
			If Not wasOpen Then
				_connection.Close()
			End If
		End Try
	End Function

	''' <summary>
	''' The getter returns an empty string on any failure, such as an unknown index or an empty
	''' table. The setter rethrows.
	''' </summary>
	Default Public Property Item(ByVal index As Short) As String
		Get
			Dim value As String
			Try
				Dim columnName As String
				columnName = CStr(_columnNames(CStr(index)))
				value = _dataSet.Tables("").Rows(0)(columnName).ToString()
				If value Is Nothing Then value = ""
				Return value
			Catch ex As Exception
				value = ""
			End Try
			Return value
		End Get
		Set(ByVal Value As String)
			Try
				Dim columnName As String = CStr(_columnNames(CStr(index)))
				DirectCast(_dataSet.Tables(""), TypedDataTable).Rows(0)(columnName) = Value
			Catch ex As Exception
				Throw ex
			End Try
		End Set
	End Property

	Public Property RowCount() As Integer
		Get
			' The view that QueryView returns is discarded; the count is read from the first row.
			QueryView(_commandHandle, "", "", True, True)
			Return CInt(_dataSet.Tables("").Rows(0)(""))
		End Get
		Set(ByVal Value As Integer)
			_dataSet.Tables("").Rows(0)("") = Value
		End Set
	End Property

	''' <summary>
	''' Returns True or throws; a failure is wrapped with its message.
	''' </summary>
	Public Function TryGetRecord(ByVal index As Integer, ByRef value As Integer, ByRef text As String) As Boolean
		Dim keyColumn As String
		Dim textColumn As String
		Dim row As TypedDataRow
		Dim result As Boolean
		Try
			keyColumn = CStr(_detailValues(CStr(index)))
			textColumn = CStr(_columnValues(CStr(index)))
			QueryView("", "", "", True, True)
			row = DirectCast(_dataSet.Tables("").Rows(0), TypedDataRow)
			value = CInt(row(keyColumn))
			text = CStr(row(textColumn))
			result = True
		Catch ex As Exception
			Throw New Exception("1CU1" & ex.Message)
		End Try
		Return result
	End Function

	''' <summary>
	''' Writes without calling QueryView first, unlike TryGetRecord.
	''' </summary>
	Public Function TryUpdateRecord(ByVal index As Integer, ByVal value As Integer, ByVal text As String) As Boolean
		Dim keyColumn As String
		Dim textColumn As String
		Dim result As Boolean

		Try
			keyColumn = CStr(_detailValues(CStr(index)))
			textColumn = CStr(_columnValues(CStr(index)))
			Dim row As DataRow = _dataSet.Tables("").Rows(0)
			row(keyColumn) = value
			row(textColumn) = text
			result = True
		Catch ex As Exception
			Throw ex
		End Try
		Return result
	End Function

End Class
