' Shows one data row as a three-column grid of field name, SQL type and value, checks edits
' against each field's type, and writes edited values back into the row. PopulateGrid gets the
' field list and each field's type from the importer registered under the config key. It builds
' the columns on first use and adds one grid row per field. ValidateCell has the signature of a
' CellValidating handler and uses IsValidDecimal for one type family. SaveGridRows reads the name,
' type and value cells back and converts each value by type. Text compare mode makes the module's
' string = comparisons ignore case.
Option Compare Text

Imports System.Drawing
Imports System.Windows.Forms

Partial Module GridPopulator

    Public Sub PopulateGrid(ByVal reportId As Integer, ByVal configKey As String, ByVal sourceRow As TypedDataRow, ByVal grid As DataGridView, ByVal isReadOnly As Boolean, ByVal columnWidths As Integer())
        Dim tableName As String = sourceRow.Table.TableName

        ' The importer supplies both the list of fields to show and each field's SQL type text,
        ' which later decides how values are shown and converted.
        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(configKey).Options

        Dim columnNames() As String = importer.GetCustomColumns(tableName)

        ' Existing rows are always cleared, so a call with no field list still leaves an empty
        ' grid.
        grid.Rows.Clear()

        ' Columns are built only when the grid has none. Later calls reuse them, so read-only
        ' state and widths from the first call stay in place.
        If grid.Columns.Count = 0 Then

            With grid

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False

                .ReadOnly = isReadOnly
                .BackgroundColor = Color.White
                .ScrollBars = ScrollBars.Both
                .ColumnCount = 3

                .Columns(0).Name = [Module].u(Of String)(-1060996501)
                .Columns(0).HeaderText = [Module].x(Of String)(1502838757)
                ' columnWidths must hold at least two entries. Index 0 sizes the name column and
                ' index 1 sizes the type column.
                .Columns(0).Width = columnWidths(0)
                .Columns(0).ReadOnly = True
                .Columns(0).DefaultCellStyle.BackColor = Color.WhiteSmoke

                .Columns(1).Name = [Module].r(Of String)(248581549)
                .Columns(1).HeaderText = [Module].r(Of String)(-405543383)
                .Columns(1).Width = columnWidths(1)
                .Columns(1).ReadOnly = True
                .Columns(1).DefaultCellStyle.BackColor = Color.WhiteSmoke

                .Columns(2).Name = [Module].s(Of String)(529564582)
                .Columns(2).HeaderText = [Module].r(Of String)(1723593724)
                ' The value column takes the rest of the width, for example 600 - 150 - 100 - 2 ×
                ' 40 = 270.
                .Columns(2).Width = .Width - columnWidths(0) - columnWidths(1) - .RowHeadersWidth * 2
                .Columns(2).ReadOnly = isReadOnly

                .Columns(2).DefaultCellStyle.BackColor = IIf(isReadOnly, Color.WhiteSmoke, Color.White)

            End With

        End If

        ' When the importer returns Nothing, the grid keeps its columns but gets no rows.
        If columnNames Is Nothing Then Return

        Dim index As Short
        Dim rowValues(2) As String
        Dim cellValue As Object

        ' The index is a Short, so CShort throws OverflowException when an array bound is outside
        ' the Short range.
        For index = CShort(LBound(columnNames, 1)) To CShort(UBound(columnNames, 1))

            rowValues(0) = columnNames(index)
            rowValues(1) = importer.GetSqlType(tableName, columnNames(index))
            ' The value is looked up by field name, so each name from the importer must exist as a
            ' column of sourceRow's table.
            cellValue = sourceRow(columnNames(index))

            If IsDBNull(cellValue) Then
                cellValue = ""
            End If

            ' Only fields whose type text contains a given substring are treated as dates. For
            ' these, Date.MinValue is shown as an empty cell, the same as DBNull.
            If InStr(rowValues(1), [Module].t(Of String)(-726390340), CompareMethod.Text) > 0 Then

                If IsDate(cellValue) AndAlso cellValue = Date.MinValue Then
                    cellValue = ""
                End If

            End If

            rowValues(2) = CStr(cellValue)

            grid.Rows.Add(rowValues)

        Next index

    End Sub

    ''' <summary>
    ''' Returns False only when committing the current edit fails. A conversion error on a row sets
    ''' that row's ErrorText and is rethrown as ApplicationException. Rows before the failing one
    ''' have already been written into sourceRow.
    ''' </summary>
    Public Function SaveGridRows(ByVal configKey As String, ByVal sourceRow As TypedDataRow, ByVal grid As DataGridView) As Boolean

        Dim editError As Exception

        With grid

            Try
                .EndEdit()

            Catch editError

                Return False

            End Try

            Dim lastIndex As Short = CShort(.Rows.Count - 1)
            Dim rowIndex As Short

            Dim cellValue As Object
            Dim fieldName As String
            Dim fieldType As String

            Dim rowError As Exception

            For rowIndex = 0 To lastIndex

                Try

                    ' The cells are read by column name, so the grid must already have columns
                    ' with these names.
                    fieldName = CStr(.Rows(rowIndex).Cells([Module].u(Of String)(-1060996501)).Value)
                    fieldType = CStr(.Rows(rowIndex).Cells([Module].r(Of String)(248581549)).Value)
                    cellValue = .Rows(rowIndex).Cells([Module].x(Of String)(-75193796)).Value

                    ' Select Case True takes the first type substring that matches, so the order
                    ' of the cases matters when a type text contains more than one of them.
                    Select Case True

                        Case InStr(fieldType, [Module].y(Of String)(304511269), CompareMethod.Text) > 0

                            ' An empty cell becomes DBNull for this type, 0 for the next two
                            ' types, and an empty string otherwise.
                            If IsEmptyValue(cellValue) Then
                                sourceRow(fieldName) = DBNull.Value
                            Else
                                sourceRow(fieldName) = CDate(cellValue)
                            End If

                            Exit Select

                        Case InStr(fieldType, [Module].s(Of String)(735698430), CompareMethod.Text) <> 0

                            If IsEmptyValue(cellValue) Then
                                sourceRow(fieldName) = 0
                            Else
                                sourceRow(fieldName) = CInt(cellValue)
                            End If

                            Exit Select

                        Case InStr(fieldType, [Module].u(Of String)(-166130929), CompareMethod.Text) <> 0

                            If Not IsEmptyValue(cellValue) Then
                                sourceRow(fieldName) = CDec(cellValue)
                            Else
                                sourceRow(fieldName) = 0
                            End If

                            Exit Select

                        Case Else

                            If IsEmptyValue(cellValue) Then
                                sourceRow(fieldName) = ""
                            Else
                                sourceRow(fieldName) = cellValue
                            End If

                            Exit Select

                    End Select

                Catch rowError

                    grid.Rows(rowIndex).ErrorText = rowError.Message

                    Throw New ApplicationException([Module].v(Of String)(-434481999) & rowError.Message)

                End Try

            Next rowIndex

        End With

        Return True

    End Function

    ''' <summary>
    ''' A value counts as empty when it is DBNull, Nothing or equal to the empty string. The checks
    ''' stop at the first match.
    ''' </summary>
    Private Function IsEmptyValue(ByVal value As Object) As Boolean

        Dim result As Boolean

        If IsDBNull(value) Then
            result = True
        ElseIf value Is Nothing Then
            result = True
        ElseIf value = "" Then
            result = True
        Else
            result = False
        End If

        Return result

    End Function

    Public Sub ValidateCell(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

        Dim rowIndex As Short
        Dim fieldType As String
        Dim maxLength As Short
        Dim scale As Short

        Dim errorMessage As String
        Dim isInvalid As Boolean
        Dim cellValue As Object
        Dim fieldFormat As String = ""
        Dim parsedValue As Integer

        Dim grid As DataGridView = CType(sender, DataGridView)

        ' Only cells in the column with a given name are checked. Edits in every other column pass
        ' unchecked.
        If StrComp(grid.Columns(e.ColumnIndex).Name, [Module].y(Of String)(-1851176114), CompareMethod.Text) <> 0 Then
            Return
        End If

        errorMessage = ""
        rowIndex = CShort(e.RowIndex)

        Dim fieldName As String = CStr(grid.Rows(rowIndex).Cells([Module].t(Of String)(341958406)).Value)

        fieldType = CStr(grid.Rows(rowIndex).Cells([Module].w(Of String)(-605625559)).Value)

        cellValue = e.FormattedValue

        ' An empty entry is always accepted. SaveGridRows later maps it to DBNull, 0 or an empty
        ' string.
        If String.IsNullOrEmpty(cellValue.ToString()) Then
            Return
        End If

        isInvalid = False

        If InStr(fieldType, [Module].r(Of String)(-532260831), CompareMethod.Text) > 0 Then

            If Not IsDate(cellValue) Then
                isInvalid = True
                errorMessage = [Module].u(Of String)(1242999255)
            End If

        ElseIf InStr(fieldType, [Module].v(Of String)(-1803841835), CompareMethod.Text) > 0 Then

            ' Integer.TryParse rejects text outside the Int32 range as well as non-numeric text.
            If Not Integer.TryParse(cellValue.ToString(), parsedValue) Then
                isInvalid = True
            End If

            If isInvalid Then
                errorMessage = [Module].r(Of String)(-1281665255)
            End If

        ElseIf InStr(fieldType, [Module].s(Of String)(-257958623), CompareMethod.Text) > 0 Then

            isInvalid = Not IsValidDecimal(fieldType, cellValue)

            If isInvalid Then
                errorMessage = [Module].r(Of String)(-1261582472)
            End If

        Else

            ' For the remaining types, maxLength is read after ParseDataType and the entry's
            ' length is compared against it.
            ParseDataType(fieldType, fieldFormat, maxLength, scale)

            If Len(cellValue) > maxLength Then
                isInvalid = True
                errorMessage = [Module].y(Of String)(18435227) & CStr(maxLength)
            End If

        End If

        ' Cancelling keeps the focus in the cell and shows the message as the row's error text.
        If isInvalid Then
            grid.Rows(e.RowIndex).ErrorText = errorMessage
            e.Cancel = True
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Returns False for non-numeric input, or when the format taken from fieldType does not match
    ''' the expected one. Otherwise it counts digits against the precision and scale read after
    ''' ParseDataType.
    ''' </summary>
    Public Function IsValidDecimal(ByVal fieldType As String, _
                         ByVal value As Object) As Boolean

        Dim result As Boolean
        Dim digitCount As Integer
        Dim fractionDigits As Integer
        Dim totalDigits As Integer
        Dim scale As Integer

        Dim numberText As String
        Dim pointPosition As Integer

        Dim isValid As Boolean
        Dim fieldFormat As String = ""

        totalDigits = 0
        scale = 0
        isValid = True

        If Not IsNumeric(value) Then

            result = False

        Else

            ParseDataType(fieldType, fieldFormat, totalDigits, scale)

            If StrComp(fieldFormat, [Module].x(Of String)(-121358893), CompareMethod.Text) <> 0 Then

                result = False

            Else

                ' Str renders the number as text, and given leading characters are trimmed so that
                ' only digits and the point marker are counted.
                numberText = Str(CDec(value)).TrimStart(New Char() {ChrW([Module].v(Of Integer)(-691177216)), ChrW([Module].y(Of Integer)(1330894738))})

                pointPosition = InStr(numberText, [Module].r(Of String)(-1131875352), CompareMethod.Text)

                ' When the marker is present, given trailing characters are trimmed so that
                ' padding after the last significant digit is not counted.
                If pointPosition <> 0 Then
                    numberText = numberText.TrimEnd(New Char() {ChrW([Module].r(Of Integer)(-295148428))})
                    numberText = numberText.TrimEnd(New Char() {ChrW([Module].u(Of Integer)(1244549284))})
                End If

                digitCount = Len(numberText)

                If pointPosition <> 0 Then
                    digitCount = digitCount - 1
                End If

                If digitCount > totalDigits Then

                    isValid = False

                ElseIf pointPosition <> 0 Then

                    ' For example, a length-6 text with the marker at position 4 gives digitCount
                    ' 5 and fractionDigits 2. With precision 5 and scale 2, that leaves 3 integer
                    ' digits, which is within the limit of 3, so the value passes.
                    fractionDigits = digitCount - pointPosition + 1

                    If fractionDigits > scale Then
                        isValid = False
                    ElseIf digitCount - fractionDigits > totalDigits - scale Then
                        isValid = False
                    End If

                ElseIf digitCount > totalDigits - scale Then

                    isValid = False

                End If

                result = isValid

            End If

        End If

        Return result

    End Function

End Module
