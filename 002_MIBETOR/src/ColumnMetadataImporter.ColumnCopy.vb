' Adds source-table columns to a target table, then copies values from the source into the target,
' gathering every failure into one exception. ExportTable loads the source through GetDataTable
' and skips names returned by GetTableColumns or listed in excludedColumns. For each remaining
' column it reads size and precision from the connection schema and maps the column's .NET type to
' a definition that depends on _mode. A probe query against the target decides whether the column
' is skipped. Option Compare Text makes every string comparison here case-insensitive, including
' the empty-string checks and the name lambdas.
Option Compare Text

Imports System.Data.OleDb

Partial Friend Class ColumnMetadataImporter

    Private Sub ExportTable(ByVal command As OleDbCommand, ByVal sourceTable As String, ByVal targetTable As String, ByVal excludedColumns As String())
        Dim columnName As String
        Dim knownColumns As String()
        Dim sql As String
        Dim dataType As Type
        Dim schema As DataTable
        Dim columnDefinition As String
        Dim maxLength As UInteger
        Dim table As TypedDataTable = GetDataTable([Module].r(Of String)(-1176813232) & sourceTable & [Module].r(Of String)(-1139516635), sourceTable)
        knownColumns = GetTableColumns(sourceTable)
        Dim addedColumns As String = ""
        Dim errors As String = ""

        For Each col As DataColumn In table.Columns
            columnName = LCase(col.ColumnName)
            If Array.FindIndex(knownColumns, Function(s As String) LCase(s) = columnName) >= 0 Then Continue For

            If excludedColumns IsNot Nothing AndAlso IsArray(excludedColumns) Then
                If Array.FindIndex(excludedColumns, Function(s As String) LCase(s) = columnName) >= 0 Then Continue For
            End If

            columnName = col.ColumnName
            sql = [Module].y(Of String)(1600011589) & targetTable & [Module].u(Of String)(811275705) & columnName & [Module].u(Of String)(-218341376)
            dataType = col.DataType
            ' The restriction array narrows the schema rows to sourceTable and columnName. Rows(0)
            ' below needs at least one matching row, or the exception ends the whole method.
            schema = _connection.GetSchema([Module].v(Of String)(1603416031), New String() {Nothing, Nothing, sourceTable, columnName})
            columnDefinition = ""

            If dataType Is GetType(Decimal) Then
                ' Both schema fields are concatenated into the definition. The in-memory
                ' DefaultValue of 0 affects only this DataTable, not the target.
                columnDefinition = [Module].w(Of String)(-922754901) & schema.Rows(0)([Module].v(Of String)(2112547124)) & [Module].w(Of String)(1676282178) & schema.Rows(0)([Module].v(Of String)(23808694)) & [Module].w(Of String)(-1020946963)
                col.DefaultValue = 0

            ElseIf dataType Is GetType(String) Then
                ' A maximum length of zero gets its own definition in both branches, so no zero
                ' length is ever written into the statement.
                maxLength = CUInt(schema.Rows(0)([Module].s(Of String)(-971696346)))
                If _mode = AppConstants.StorageMode.Server Then
                    If maxLength = 0 Then
                        columnDefinition = [Module].w(Of String)(429177384)
                    Else
                        columnDefinition = [Module].v(Of String)(-1412201178) & maxLength & [Module].t(Of String)(-1544784508)
                    End If
                ElseIf maxLength <> 0 Then
                    columnDefinition = [Module].w(Of String)(-1373982617) & maxLength & [Module].r(Of String)(-1060151127)
                Else
                    columnDefinition = [Module].v(Of String)(-68243931)
                End If

            ElseIf dataType Is GetType(DateTime) Then
                columnDefinition = [Module].r(Of String)(-1064923441)

            ElseIf dataType Is GetType(Byte) OrElse dataType Is GetType(Integer) OrElse dataType Is GetType(Long) OrElse dataType Is GetType(Short) Then
                If _mode <> AppConstants.StorageMode.Server Then
                    columnDefinition = [Module].v(Of String)(-185734367)
                Else
                    columnDefinition = [Module].w(Of String)(2094616156)
                End If
            End If

            Try
                ' If this probe query succeeds, the column is skipped. The empty Catch turns a
                ' failing probe into the signal to add the column.
                GetDataTable([Module].u(Of String)(-1324433396) & columnName & [Module].y(Of String)(258578739) & targetTable & [Module].r(Of String)(-1056316534), [Module].w(Of String)(1806471972)).Dispose()
                Continue For
            Catch ex As Exception
            End Try

            If columnDefinition = "" Then Continue For

            sql &= columnDefinition
            command.CommandText = sql
            Try
                command.ExecuteNonQuery()
                ' Separators go only between entries, and each name is wrapped on both sides by
                ' the same fragment. For A then B the list becomes fragment, A, fragment,
                ' separator, fragment, B, fragment.
                addedColumns = addedColumns & IIf(addedColumns = "", "", [Module].t(Of String)(76783595)) & [Module].y(Of String)(1157135170) & col.ColumnName & [Module].y(Of String)(1157135170)
            Catch ex As Exception
                ' A failed statement is recorded with its SQL text and message, and the loop
                ' carries on with the next column.
                errors = errors & IIf(errors = "", "", [Module].v(Of String)(1054921868)) & [Module].v(Of String)(-2052519023) & sql & [Module].r(Of String)(-164670690) & [Module].s(Of String)(-1203134178) & ex.Message
            End Try
        Next

        ' The copy phase runs only if at least one column was added in this call, and the query
        ' selects just those columns.
        If addedColumns <> "" Then
            addedColumns = [Module].r(Of String)(-964509526) & addedColumns & [Module].u(Of String)(1140009157)
            sql = [Module].x(Of String)(-279037502) & sourceTable & [Module].w(Of String)(1062174357) & addedColumns
            table = GetDataTable(sql, [Module].w(Of String)(743742155))

            For Each row As TypedDataRow In table.Rows
                ' One statement is built per source row. Five values pass through FormatCellValue:
                ' four with argument 0 and the last with 2. The third argument is True only when
                ' _mode is LocalFile.
                sql = [Module].r(Of String)(-866964580) & targetTable & [Module].s(Of String)(1228579360) & row([Module].w(Of String)(1031886339)) & [Module].t(Of String)(-1362085447) & ExcelExportHelper.FormatCellValue(row([Module].s(Of String)(2133894537)), 0, _mode = AppConstants.StorageMode.LocalFile, False) & [Module].v(Of String)(-1282300029) & ExcelExportHelper.FormatCellValue(row([Module].s(Of String)(-1891678951)), 0, _mode = AppConstants.StorageMode.LocalFile, False) & [Module].v(Of String)(-1282300029) & ExcelExportHelper.FormatCellValue(row([Module].x(Of String)(-1085358580)), 0, _mode = AppConstants.StorageMode.LocalFile, False) & [Module].v(Of String)(-1282300029) & ExcelExportHelper.FormatCellValue(row([Module].t(Of String)(-911639235)), 0, _mode = AppConstants.StorageMode.LocalFile, False) & [Module].u(Of String)(767858980) & ExcelExportHelper.FormatCellValue(row([Module].w(Of String)(1561317532)), 2, _mode = AppConstants.StorageMode.LocalFile, False) & [Module].v(Of String)(-733383202)
                Try
                    command.CommandText = sql
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    errors = errors & IIf(errors = "", "", [Module].u(Of String)(1397141463)) & [Module].s(Of String)(-1307040166) & sql & [Module].t(Of String)(358464809) & [Module].t(Of String)(2091651705) & ex.Message
                End Try
            Next
        End If

        ' The exception is raised only after both phases finish. Columns and rows already written
        ' by earlier statements are not undone here.
        If errors <> "" Then
            Throw New ApplicationException([Module].x(Of String)(-2002812661) & sourceTable & [Module].r(Of String)(974068597) & targetTable & [Module].x(Of String)(-1523727925) & errors)
        End If
    End Sub

End Class
