' Provides a data table whose rows are created as TypedDataRow, so the null-to-default mapping
' applies to every row it makes. Its constructors either set up an empty table or copy another
' table's schema, primary key and rows by merging them in.
Imports System.Runtime.Serialization

Friend Class TypedDataTable
    Inherits DataTable

    Public Sub New()
    End Sub

    Public Sub New(ByVal tableName As String)
        MyBase.New(tableName)
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New(ByVal tableName As String, ByVal tableNamespace As String)
        MyBase.New(tableName, tableNamespace)
    End Sub

    Public Sub New(ByVal table As DataTable)
        If table Is Nothing Then
            ' A null source table is rejected.
            Throw New ApplicationException("")
        End If
        Me.TableName = table.TableName
        ' AddWithKey brings the source's columns and primary key along with its rows.
        Me.Merge(table, False, MissingSchemaAction.AddWithKey)
    End Sub

    Public Sub LoadFromXml(ByVal fileName As String)
        Dim table As DataTable = New DataTable()
        table.ReadXml(fileName)
        ' The XML is read into a temporary table and merged, so rows already here are kept rather
        ' than replaced.
        Me.Merge(table, False, MissingSchemaAction.AddWithKey)
    End Sub

    ''' <summary>
    ''' Every row made through NewRow or when rows are loaded becomes a TypedDataRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New TypedDataRow(builder)
    End Function

    Protected Overrides Function GetRowType() As Type
        Return GetType(TypedDataRow)
    End Function
End Class
