' Pushes changed rows from a DataSet back to storage through one AdapterSession per table name.
' The constructor builds those sessions over one shared connection, which must be an
' OleDbConnection because each session receives it through DirectCast. FillTables walks every
' session and selects rows from the typed table of the same name. It filters them through
' DistinctRows against one list, sends what remains to that session's Update, adds the sent rows
' to the other list and sums the counts. Options and IsActive are only stored and returned here.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ExcelDna.Integration
Imports System.Net.Http
Imports System.Runtime.InteropServices.Marshal
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Runtime.InteropServices.ComTypes
Imports System.Data.Common
Imports System.Reflection
Imports ExtensionMethod.NullableExtensions
Imports ExtensionMethod.ReflectionExtensions

Partial Friend Class ColumnMetadataImporter

    Partial Friend Class DataSetUpdater
        Private _options As LoadOptions
        Private _isActive As Boolean
        Private _connection As System.Data.IDbConnection
        Private _adapters As Dictionary(Of String, AdapterSession)
        Private _tableNames As String()
        Private _sourceInfo As AppConstants.StorageMode
        Private _index As Integer

        ''' <summary>
        ''' erc and fid go unchanged to every session. Duplicate names in tnms make Dictionary.Add
        ''' throw.
        ''' </summary>
        Friend Sub New(ByVal erc As Integer, ByVal fid As AppConstants.StorageMode, ByVal cn As System.Data.IDbConnection, ByVal tnms As String())
            _index = erc
            _sourceInfo = fid
            _connection = cn
            _adapters = New Dictionary(Of String, AdapterSession)
            _tableNames = tnms
            ' UBound gives the last index, so the loop runs from 0 to c inclusive. Three names
            ' give c = 2 and three sessions, while an empty array gives -1 and no sessions.
            Dim c = UBound(tnms)
            Dim i = 0
            While i <= c
                ' アダプタの生成
                Dim xda = New AdapterSession(_index, _sourceInfo, tnms(i), DirectCast(_connection, OleDbConnection))
                _adapters.Add(tnms(i), xda)
                i = i + 1
            End While
        End Sub

        Public Property Options As LoadOptions
            Get
                Return _options
            End Get
            Set(ByVal value As LoadOptions)
                _options = value
            End Set
        End Property

        Public Property IsActive As Boolean
            Get
                Return _isActive
            End Get
            Set(ByVal value As Boolean)
                _isActive = value
            End Set
        End Property

        ''' <summary>
        ''' The stored connection wins, so the fallback to the first session with both an adapter
        ''' and a connection runs only after the setter stores Nothing.
        ''' </summary>
        Public Property ActiveConnection As System.Data.IDbConnection
            Get
                If _connection IsNot Nothing Then
                    Return _connection
                End If
                For Each kv As KeyValuePair(Of String, AdapterSession) In _adapters
                    If kv.Value.Adapter IsNot Nothing Then
                        If kv.Value.Connection IsNot Nothing Then
                            Return kv.Value.Connection
                        End If
                    End If
                Next
                Return Nothing
            End Get
            Set(ByVal value As System.Data.IDbConnection)
                _connection = value
            End Set
        End Property

        Public ReadOnly Property AdapterCount As Integer
            Get
                Return _adapters.Count
            End Get
        End Property

        ''' <summary>
        ''' An unknown table name throws KeyNotFoundException, as in GetDataAdapter.
        ''' </summary>
        Default Friend ReadOnly Property Item(ByVal tnm As String) As AdapterSession
            Get
                Return _adapters(tnm)
            End Get
        End Property

        Public ReadOnly Property GetDataAdapter(ByVal tnm As String) As System.Data.IDataAdapter
            Get
                Return _adapters(tnm).Adapter
            End Get
        End Property

        ''' <summary>
        ''' Rows passed to Update are appended to aryVw_v_x. aryVw_v_y is used only by DistinctRows.
        ''' </summary>
        Private Function FillTables(ByVal ds As System.Data.DataSet, ByVal aryVw_v_x As List(Of TypedDataRow), _
                    ByVal aryVw_v_y As List(Of TypedDataRow)) As Integer
            Dim count_of_inserted_row As Integer = 0
            Dim rows As TypedDataRow() = Nothing

            For Each kv As KeyValuePair(Of String, AdapterSession) In _adapters
                If kv.Value IsNot Nothing Then
                    ' Every key must name a TypedDataTable in ds with at least one primary-key
                    ' column, or the cast or PrimaryKey(0) fails.
                    Dim tbl As TypedDataTable = DirectCast(ds.Tables(kv.Key), TypedDataTable)
                    ' A Nothing filter keeps every row in the chosen row state, ordered by the
                    ' first primary-key column.
                    rows = DirectCast(tbl.Select(Nothing, tbl.PrimaryKey(0).ColumnName, CType([Module].x(Of Integer)(-311547689), DataViewRowState)), TypedDataRow())
                    rows = DistinctRows(rows, aryVw_v_y)
                    If rows IsNot Nothing Then
                        If rows.Length > 0 Then
                            ' Two tables whose updates return 3 and 2 give a total of 5.
                            count_of_inserted_row = count_of_inserted_row + kv.Value.Update(rows)
                            aryVw_v_x.AddRange(rows)
                        End If
                    End If
                End If
            Next

            Return count_of_inserted_row
        End Function

    End Class

End Class
