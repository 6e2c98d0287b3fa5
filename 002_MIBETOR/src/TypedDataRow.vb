' Makes a data row read null columns as plain defaults and write those defaults back as nulls.
' Each default indexer overload, by column object, index or name and optionally by row version,
' reads the base value and passes any DBNull through GetDefaultValue together with the column's
' data type. On read, numeric columns give 0, String columns give "" and DateTime columns give
' DateTime.MinValue. On write, DateTime.MinValue is stored as DBNull, and a null for a numeric or
' String column is stored as 0 or "".
Option Compare Text

Friend Class TypedDataRow
    Inherits DataRow

    Public Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    ''' <summary>
    ''' Reading a null Integer column returns 0 rather than DBNull, so callers can convert it
    ''' without a null check.
    ''' </summary>
    Default Public Overloads Property Item(ByVal column As DataColumn) As Object
        Get
            Dim value As Object = MyBase.Item(column)
            If IsDBNull(value) Then
                Return GetDefaultValue(value, column.DataType, True)
            End If
            Return value
        End Get
        Set(ByVal value As Object)
            ' Writing DateTime.MinValue stores DBNull, so a null date read back as MinValue is
            ' written back as null again.
            If TypeOf value Is DateTime Then
                If value = DateTime.MinValue Then
                    value = DBNull.Value
                End If
            ElseIf IsDBNull(value) OrElse value Is Nothing Then
                ' includeDate is False here, so a null DateTime stays null, while writing Nothing
                ' to a String column stores "" and leaves the column no longer null.
                value = GetDefaultValue(value, column.DataType, False)
            End If
            MyBase.Item(column) = value
        End Set
    End Property

    Default Public Overloads Property Item(ByVal columnIndex As Integer) As Object
        Get
            Dim value As Object = MyBase.Item(columnIndex)
            If IsDBNull(value) Then
                ' The column's data type is looked up through the owning table, so this needs the
                ' row to belong to a table.
                Return GetDefaultValue(value, Me.Table.Columns(columnIndex).DataType, True)
            End If
            Return value
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is DateTime Then
                If value = DateTime.MinValue Then
                    value = DBNull.Value
                End If
            ElseIf IsDBNull(value) OrElse value Is Nothing Then
                value = GetDefaultValue(value, Me.Table.Columns(columnIndex).DataType, False)
            End If
            MyBase.Item(columnIndex) = value
        End Set
    End Property

    Default Public Overloads Property Item(ByVal columnName As String) As Object
        Get
            Dim value As Object = MyBase.Item(columnName)
            If IsDBNull(value) Then
                Return GetDefaultValue(value, Me.Table.Columns(columnName).DataType, True)
            End If
            Return value
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is DateTime Then
                If value = DateTime.MinValue Then
                    value = DBNull.Value
                End If
            ElseIf IsDBNull(value) OrElse value Is Nothing Then
                value = GetDefaultValue(value, Me.Table.Columns(columnName).DataType, False)
            End If
            MyBase.Item(columnName) = value
        End Set
    End Property

    ''' <summary>
    ''' These read-only overloads apply the same null mapping to a chosen row version, such as the
    ''' original value before an edit.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal column As DataColumn, ByVal version As DataRowVersion) As Object
        Get
            Dim value As Object = MyBase.Item(column, version)
            If IsDBNull(value) Then
                Return GetDefaultValue(value, column.DataType, True)
            End If
            Return value
        End Get
    End Property

    Default Public Overloads ReadOnly Property Item(ByVal columnIndex As Integer, ByVal version As DataRowVersion) As Object
        Get
            Dim value As Object = MyBase.Item(columnIndex, version)
            If IsDBNull(value) Then
                Return GetDefaultValue(value, Me.Table.Columns(columnIndex).DataType, True)
            End If
            Return value
        End Get
    End Property

    Default Public Overloads ReadOnly Property Item(ByVal columnName As String, ByVal version As DataRowVersion) As Object
        Get
            Dim value As Object = MyBase.Item(columnName, version)
            If IsDBNull(value) Then
                Return GetDefaultValue(value, Me.Table.Columns(columnName).DataType, True)
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The value is passed in so that types with no default, such as Boolean, come back unchanged
    ''' as DBNull or Nothing.
    ''' </summary>
    Private Function GetDefaultValue(ByVal value As Object, ByVal dataType As Type, ByVal includeDate As Boolean) As Object
        If dataType Is GetType(Byte) OrElse dataType Is GetType(Decimal) OrElse dataType Is GetType(Long) _
            OrElse dataType Is GetType(Integer) OrElse dataType Is GetType(Double) OrElse dataType Is GetType(UShort) _
            OrElse dataType Is GetType(Single) OrElse dataType Is GetType(UInteger) OrElse dataType Is GetType(Short) _
            OrElse dataType Is GetType(ULong) OrElse dataType Is GetType(SByte) Then
            ' The default is a boxed Integer 0 for every numeric type listed, not a value of the
            ' column's own type.
            value = 0
        ElseIf dataType Is GetType(String) Then
            value = ""
        ElseIf includeDate Then
            ' DateTime gets a default only when reading.
            If dataType Is GetType(DateTime) Then
                value = DateTime.MinValue
            End If
        End If
        Return value
    End Function
End Class
