' Reads column schema for one table of a typed data set through an OleDb connection and stores it
' in the extended properties of the table and its columns. A schema pass sets each matching
' column's type label, value kind, group, description and default value, and it builds the
' key-column array and the list of non-excluded columns. A second query then overrides
' nullability, key name, caption, description and group where it returns values. Failures in these
' stages are collected and thrown together as one ApplicationException. Option Compare Text makes
' every StrComp, InStr and string comparison here case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Passed to AppModule.FormatErrorMessage with every collected error.
    ''' </summary>
    Private _pageSize As Integer
    ''' <summary>
    ''' Keyed by table name and read as the string array of column names to exclude from the table's
    ''' column list.
    ''' </summary>
    Private _columnMap As Collection
    ''' <summary>
    ''' Tables named here get a comma-joined column list built and stored under _indexColumns.
    ''' </summary>
    Private _columnNames2 As List(Of String)

    ''' <summary>
    ''' table may be an index or a name: a numeric value such as "3" is read as the index, and any
    ''' other value is read as the name.
    ''' </summary>
    Private Sub ImportColumnMetadata(ByVal table As Object)
        Dim target As TypedDataTable = Nothing
        Dim reader As OleDbDataReader = Nothing
        Dim column As DataColumn = Nothing
        Dim columnName As String = Nothing
        Dim dataTypeCode As Integer, valueKind As Integer
        Dim description As String = Nothing
        Dim groupNo As Integer
        Dim nullable As String = Nothing, keyText As String = Nothing, caption As String = Nothing, tableName As String = Nothing
        Dim tableIndex As Integer
        Dim columnNames As String() = Nothing, excludedColumns As String() = Nothing
        Dim columnList As String = Nothing
        Dim columnArray As String() = Nothing
        Dim keepOpen As Boolean
        Dim columnType As Type = Nothing
        Dim maxLength As UInteger
        Dim columnFilter As CaseInsensitiveMatchers.ExportContext = Nothing
        Dim errors As String = ""
        Dim schema As DataTable
        Dim command As OleDbCommand
        Dim i As Integer
        Dim sqlType As String = ""
        Dim isKnownTable As Boolean

        excludedColumns = Nothing
        keepOpen = False
        If IsNumeric(table) Then
            tableIndex = CInt(CStr(table))
            tableName = GetTableNameAt(tableIndex)
        Else
            tableName = CStr(table)
            tableIndex = GetTableIndex(tableName)
        End If
        ' These two table names end the method before the connection is touched, and under Option
        ' Compare Text the match ignores case.
        If StrComp(tableName, "SKIP_TABLE_1") = 0 Then Exit Sub
        If StrComp(tableName, "SKIP_TABLE_2") = 0 Then Exit Sub
        ' The lookup uses the original argument, either the index or the name, and not the
        ' resolved tableName.
        target = _dataSet.Tables(table)
        If target Is Nothing Then Exit Sub
        ' keepOpen is True only when the connection was already open, so the outer Finally closes
        ' only a connection that this method opened.
        If (_connection.State And ConnectionState.Open) <> ConnectionState.Open Then
            Try
                _connection.Open()
            Catch ex As Exception
                Throw New ApplicationException("问题出在打开连接", ex)
            End Try
        Else
            keepOpen = True
        End If

        Try
            Try
                isKnownTable = _columnNames2.Contains(tableName)
                columnList = ""
                ' Slots are indexed by column ordinal, and a column that has no schema row stays
                ' Nothing in the array stored at _keyColumns.
                columnNames = New String(target.Columns.Count - 1) {}
                If isKnownTable Then
                    excludedColumns = _columnMap(tableName)
                End If
            Catch ex As Exception
                Throw New ApplicationException("问题出在获取表信息2", ex)
            End Try

            Try
                ' The third restriction filters by table name. If this call fails, the method
                ' returns without raising an error, and the outer Finally still runs.
                schema = _connection.GetSchema("TABLE_COLUMNS", New String() {Nothing, Nothing, tableName})
            Catch ex As Exception
                '之前的情况可以通过
                Exit Sub
            End Try

            Try
                For i = 0 To schema.Rows.Count - 1
                    columnName = CStr(schema.Rows(i)("COLUMN_NAME"))
                    If columnName <> "" AndAlso target.Columns.Contains(columnName) Then
                        column = target.Columns(columnName)
                        ' Adding a key that already exists to a PropertyCollection throws an
                        ' exception, so clearing the properties first lets the method run again on
                        ' the same column.
                        column.ExtendedProperties.Clear()
                        columnNames(column.Ordinal) = column.ColumnName
                        dataTypeCode = CInt(schema.Rows(i)("Data_Type"))
                        columnType = column.DataType
                        ' The branches map the .NET type to a SQL type label, a value kind (0
                        ' text, 1 date, 2 numeric) and a default value. For example, precision 18
                        ' and scale 2 give DECIMAL_PREFIX18DECIMAL_SEPARATOR2DECIMAL_SUFFIX.
                        If columnType Is GetType(Decimal) Then
                            sqlType = "DECIMAL_PREFIX" & schema.Rows(i)("NUMERIC_PRECISION") & "DECIMAL_SEPARATOR" & schema.Rows(i)("numeric_scale") & "DECIMAL_SUFFIX"
                            valueKind = 2
                            With column.ExtendedProperties
                                .Add(UpperBoundColumn, schema.Rows(i)("NUMERIC_PRECISION"))
                                .Add(LowerBoundColumn, schema.Rows(i)("numeric_scale"))
                            End With
                            column.DefaultValue = 0
                        ElseIf columnType Is GetType(String) Then
                            maxLength = CUInt(schema.Rows(i)("CHARACTER_OCTET_LENGTH"))
                            ' An octet length of 0 selects TEXT_TYPE, and any other length is
                            ' built into the VARCHAR label.
                            If maxLength <> 0 Then
                                sqlType = "VARCHAR_PREFIX" & maxLength & "VARCHAR_SUFFIX"
                            Else
                                sqlType = "TEXT_TYPE"
                            End If
                            valueKind = 0
                            column.DefaultValue = ""
                        ElseIf columnType Is GetType(Date) Then
                            sqlType = "DATETIME_TYPE"
                            valueKind = 1
                            column.DefaultValue = DBNull.Value
                        ElseIf columnType Is GetType(Byte) Then
                            sqlType = "TINYINT_TYPE"
                            valueKind = 2
                            column.DefaultValue = 0
                        ElseIf columnType Is GetType(Integer) OrElse columnType Is GetType(Long) OrElse columnType Is GetType(Short) Then
                            sqlType = "INT_TYPE"
                            valueKind = 2
                            ' Auto-increment columns are left without a default value.
                            If Not column.AutoIncrement Then
                                column.DefaultValue = 0
                            End If
                        Else
                            errors = errors & IIf(errors = "", "", vbCrLf)
                            errors = errors & "TABLE_LABEL" & tableName & "COLUMN_LABEL" & columnName & "TYPE_LABEL" & dataTypeCode & "UNSUPPORTED_LABEL" & AppModule.DefaultCaption & "END_LABEL"
                        End If

                        ' The first match wins: the three special column names come first, then
                        ' the patterns are tested in order against sqlType, and group 5 is the
                        ' fallback.
                        If StrComp(columnName, "SPECIAL_COLUMN_1") = 0 OrElse StrComp(columnName, "SPECIAL_COLUMN_2") = 0 OrElse StrComp(columnName, "SPECIAL_COLUMN_3") = 0 Then
                            description = "DESCRIPTION_1"
                            groupNo = 1
                        ElseIf InStr(sqlType, "TYPE_PATTERN_1") <> 0 Then
                            description = "DESCRIPTION_2"
                            groupNo = 2
                        ElseIf InStr(sqlType, "TYPE_PATTERN_2") <> 0 Then
                            description = "DESCRIPTION_3"
                            groupNo = 3
                        ElseIf InStr(sqlType, "TYPE_PATTERN_3") <> 0 Then
                            description = "DESCRIPTION_4"
                            groupNo = 4
                        Else
                            description = "DESCRIPTION_5"
                            groupNo = 5
                        End If

                        ' Each column found in both the schema and the table receives these four
                        ' properties.
                        column.ExtendedProperties.Add(LabelColumn, sqlType)
                        column.ExtendedProperties.Add(_dateColumn, valueKind)
                        column.ExtendedProperties.Add(_groupColumn, groupNo)
                        column.ExtendedProperties.Add(_captionKey, description)
                        If isKnownTable Then
                            ' Each column gets a new ExportContext built from the previous one,
                            ' and its Pattern holds the upper-cased column name that is tested
                            ' against every excluded entry.
                            columnFilter = New CaseInsensitiveMatchers.ExportContext(columnFilter)
                            columnFilter.Pattern = UCase(columnName)
                            ' A result of -1 means no excluded entry matched, so the column is
                            ' appended to the comma-separated list.
                            If Array.FindIndex(excludedColumns, AddressOf columnFilter.MatchesPattern) = -1 Then
                                columnList = columnList & IIf(columnList = "", "", ",") & columnName
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                '会出现表还没创建成功的方法。
                errors = errors & IIf(errors = "", "", vbCrLf)
                ' Because the loop sits inside this Try, one failure skips every remaining column,
                ' but the later stages still run.
                errors &= AppModule.FormatErrorMessage(_pageSize, ex, "问题出在获取列信息2", True)
            End Try

            Try
                ' The _indexColumns entry is added only when at least one column was listed, while
                ' _keyColumns is always added.
                target.ExtendedProperties.Clear()
                If columnList <> "" Then
                    columnArray = Split(columnList, ",")
                    target.ExtendedProperties.Add(_indexColumns, columnArray)
                End If
                target.ExtendedProperties.Add(_keyColumns, columnNames)
            Catch ex As Exception
                errors = errors & IIf(errors = "", "", vbCrLf)
                errors &= AppModule.FormatErrorMessage(_pageSize, ex, "KEY_COLUMNS_ERROR", True)
            End Try

            Try
                ' The SQL text is built by placing the table's name between two fixed fragments.
                command = New OleDbCommand("COLUMN_QUERY_PREFIX" & target.TableName & "COLUMN_QUERY_SUFFIX", _connection)
                reader = command.ExecuteReader()
                Do While reader.Read()
                    columnName = CStr(reader("COLUMN_NAME"))
                    If target.Columns.Contains(columnName) Then
                        column = target.Columns(columnName)
                        With column.ExtendedProperties
                            ' DBNull values become "" or 0, and those values skip their updates,
                            ' so the results of the schema pass remain. For example, a null
                            ' GROUP_NO leaves the group set earlier unchanged.
                            nullable = CStr(IIf(IsDBNull(reader("is_nullable")), "", reader("is_nullable")))
                            keyText = CStr(IIf(IsDBNull(reader("KEY_NAME")), "", reader("KEY_NAME")))
                            caption = CStr(IIf(IsDBNull(reader("CAPTION")), "", reader("CAPTION")))
                            If nullable <> "" Then
                                .Add(_nullableKey, nullable)
                            End If
                            If keyText <> "" Then
                                .Add(KeyName, keyText)
                            End If
                            If caption <> "" Then
                                column.Caption = caption
                            End If
                            description = CStr(IIf(IsDBNull(reader("column_comment")), "", reader("column_comment")))
                            groupNo = CInt(IIf(IsDBNull(reader("GROUP_NO")), 0, reader("GROUP_NO")))
                            If description <> "" Then
                                ' The indexer replaces the values added in the schema pass instead
                                ' of calling Add, so an existing key does not throw.
                                column.ExtendedProperties(_captionKey) = description
                            End If
                            If groupNo <> 0 Then
                                column.ExtendedProperties(_groupColumn) = groupNo
                            End If
                        End With
                    End If
                Loop
                reader.Close()
                command.Dispose()
            Catch ex As Exception
                errors = errors & IIf(errors = "", "", vbCrLf)
                errors &= AppModule.FormatErrorMessage(_pageSize, ex, "COLUMN_INFO_ERROR", True)
            Finally
                ' Covers the failure path, where the close and dispose calls inside the Try were
                ' never reached.
                If reader IsNot Nothing Then reader.Close()
                If command IsNot Nothing Then command.Dispose()
            End Try
        Finally
            ' This also runs on the early exit after a GetSchema failure.
            If Not keepOpen Then _connection.Close()
        End Try

        ' The errors from all stages, separated by line breaks, are thrown only after the
        ' connection has been handled.
        If errors <> "" Then
            Throw New ApplicationException(errors)
        End If
    End Sub

End Class
