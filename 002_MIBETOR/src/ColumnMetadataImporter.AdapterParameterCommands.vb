' Copies fifteen typed row values into one of the adapter's prepared commands and runs it.
' InsertRecord fills the adapter's delete command and UpdateRecord fills its insert command. Both
' methods reach each parameter by position through the GetDeleteCommand or GetInsertCommand,
' GetParameters and GetParameter helpers, so the argument order must match the command's parameter
' order exactly. Each method opens the command's connection only when it is not already open,
' closes it again only if it was closed on entry, and returns the count from ExecuteNonQuery.
#Region "Imports"

Imports System.Data
Imports Microsoft.Win32


Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Imports ExcelDna.Integration
Imports ExcelDna.Integration.Rtd


#End Region


Partial Friend Class ColumnMetadataImporter

	Partial Friend Class AdapterSession

		''' <summary>
		''' Fills the 29 positional parameters of the adapter's delete command and executes it.
		''' Apart from text1, every argument takes two slots: a flag set to 1 when the argument is
		''' null and 0 when it has a value, followed by the value itself or DBNull. For argument
		''' position k, counting keyValue as 0, the flag sits at index 2k-1 and the value at 2k, so
		''' amount2 (k=14) uses 27 and 28. keyValue is the exception and uses 0 and 1.
		''' </summary>
		Public Overridable Function InsertRecord( _
				ByVal keyValue As Nullable(Of Byte), _
				ByVal text1 As String, _
				ByVal text2 As String, _
				ByVal date1 As Nullable(Of Date), _
				ByVal text3 As String, _
				ByVal date2 As Nullable(Of Date), _
				ByVal text4 As String, _
				ByVal text5 As String, _
				ByVal text6 As String, _
				ByVal text7 As String, _
				ByVal text8 As String, _
				ByVal text9 As String, _
				ByVal amount1 As Nullable(Of Decimal), _
				ByVal text10 As String, _
				ByVal amount2 As Nullable(Of Decimal)) As Integer

			' Example: keyValue = 7 sets index 0 to 0 and index 1 to 7, while keyValue = Nothing
			' sets index 0 to 1 and index 1 to DBNull.
			If keyValue.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 0), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 1), keyValue.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 0), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 1), System.DBNull.Value)
			End If
			' text1 has no flag slot and occupies only index 2, which is why text2's pair starts
			' at 3 rather than 4.
			If text1 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 2), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 2), text1)
			End If
			' Only Nothing counts as missing here; an empty string is non-null, so it is sent as a
			' value with flag 0.
			If text2 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 3), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 4), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 3), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 4), text2)
			End If
			' Nullable dates and decimals follow the same flag rule, tested with HasValue instead
			' of Is Nothing. For example, date1 = Nothing gives 1 at index 5 and DBNull at index
			' 6.
			If date1.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 5), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 6), date1.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 5), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 6), System.DBNull.Value)
			End If
			If text3 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 7), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 8), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 7), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 8), text3)
			End If
			If date2.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 9), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 10), date2.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 9), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 10), System.DBNull.Value)
			End If
			If text4 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 11), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 12), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 11), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 12), text4)
			End If
			If text5 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 13), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 14), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 13), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 14), text5)
			End If
			If text6 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 15), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 16), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 15), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 16), text6)
			End If
			If text7 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 17), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 18), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 17), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 18), text7)
			End If
			If text8 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 19), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 20), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 19), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 20), text8)
			End If
			If text9 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 21), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 22), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 21), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 22), text9)
			End If
			' The decimal amount is passed through as is, with no rounding or scaling applied in
			' this method.
			If amount1.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 23), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 24), amount1.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 23), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 24), System.DBNull.Value)
			End If
			If text10 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 25), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 26), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 25), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 26), text10)
			End If
			If amount2.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 27), 0)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 28), amount2.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 27), 1)
				SetParameterValue(GetParameter(GetParameters(GetDeleteCommand(Adapter)), 28), System.DBNull.Value)
			End If
			' The state is read before any opening so that the Finally block can tell whether this
			' method or the caller opened the connection.
			Dim previousConnectionState As ConnectionState = GetConnectionState(GetConnection(GetDeleteCommand(Adapter)))
			' Only the Open bit is tested. A connection that already has it set is reused as is,
			' and any other state triggers an open.
			If (GetConnectionState(GetConnection(GetDeleteCommand(Adapter))) And ConnectionState.Open) <> ConnectionState.Open Then
				OpenConnection(GetConnection(GetDeleteCommand(Adapter)))
			End If
			Try
				' An exception from the command still runs the Finally block and then propagates
				' to the caller unchanged.
				Dim returnValue As Integer = ExecuteNonQuery(GetDeleteCommand(Adapter))
				Return returnValue
			Finally
				' Only a connection that was Closed on entry is closed again, so one the caller
				' already had open stays open. A connection found in some other non-open state is
				' opened above but not closed here.
				If previousConnectionState = ConnectionState.Closed Then
					CloseConnection(GetConnection(GetDeleteCommand(Adapter)))
				End If
			End Try

		End Function

		''' <summary>
		''' Fills the 15 positional parameters of the adapter's insert command and executes it. Each
		''' argument takes one slot in declaration order, from keyValue at 0 through amount2 at 14.
		''' This command has no null flags: a null string or an empty Nullable is sent as DBNull in
		''' its own slot.
		''' </summary>
		Public Overridable Function UpdateRecord( _
				ByVal keyValue As Nullable(Of Byte), _
				ByVal text1 As String, _
				ByVal text2 As String, _
				ByVal date1 As Nullable(Of Date), _
				ByVal text3 As String, _
				ByVal date2 As Nullable(Of Date), _
				ByVal text4 As String, _
				ByVal text5 As String, _
				ByVal text6 As String, _
				ByVal text7 As String, _
				ByVal text8 As String, _
				ByVal text9 As String, _
				ByVal amount1 As Nullable(Of Decimal), _
				ByVal text10 As String, _
				ByVal amount2 As Nullable(Of Decimal)) As Integer

			' Example: keyValue = Nothing puts DBNull at index 0, and a date1 with a value puts
			' that date at index 3.
			If keyValue.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 0), keyValue.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 0), System.DBNull.Value)
			End If
			If text1 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 1), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 1), text1)
			End If
			' As in the delete path, an empty string is sent as an empty value; only Nothing
			' becomes DBNull.
			If text2 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 2), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 2), text2)
			End If
			If date1.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 3), date1.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 3), System.DBNull.Value)
			End If
			If text3 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 4), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 4), text3)
			End If
			If date2.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 5), date2.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 5), System.DBNull.Value)
			End If
			If text4 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 6), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 6), text4)
			End If
			If text5 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 7), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 7), text5)
			End If
			If text6 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 8), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 8), text6)
			End If
			If text7 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 9), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 9), text7)
			End If
			If text8 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 10), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 10), text8)
			End If
			If text9 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 11), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 11), text9)
			End If
			If amount1.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 12), amount1.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 12), System.DBNull.Value)
			End If
			If text10 Is Nothing Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 13), System.DBNull.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 13), text10)
			End If
			If amount2.HasValue Then
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 14), amount2.Value)
			Else
				SetParameterValue(GetParameter(GetParameters(GetInsertCommand(Adapter)), 14), System.DBNull.Value)
			End If
			' Uses the same open-if-needed and close-if-it-was-closed handling as InsertRecord,
			' applied to the insert command's connection.
			Dim previousConnectionState As ConnectionState = GetConnectionState(GetConnection(GetInsertCommand(Adapter)))
			If (GetConnectionState(GetConnection(GetInsertCommand(Adapter))) And ConnectionState.Open) <> ConnectionState.Open Then
				OpenConnection(GetConnection(GetInsertCommand(Adapter)))
			End If
			Try
				' The Integer returned is whatever ExecuteNonQuery reports for the insert command,
				' passed back unchanged.
				Dim returnValue As Integer = ExecuteNonQuery(GetInsertCommand(Adapter))
				Return returnValue
			Finally
				If previousConnectionState = ConnectionState.Closed Then
					CloseConnection(GetConnection(GetInsertCommand(Adapter)))
				End If
			End Try

		End Function

	End Class

End Class
