' Checks that a database table has every column named in ExcelExportHelper.MessageTexts, and runs
' resource-stored SQL scripts to add them when some are missing. The same form also fills mapped
' columns through UPDATE statements, keeps print option controls consistent, saves print settings
' to AppModule.ActiveConfig and opens related dialogs. VerifyColumns finds what is missing and
' hands off to ImportRows, which runs statements one by one for _mCA or in joined batches
' otherwise. All SQL runs on the caller's OleDbConnection, which nothing here opens. The form id
' and connection key stored by the constructor are passed on to error reports and to every dialog
' opened here.
Option Compare Text

Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Friend Class OptionsForm
    Inherits MainForm2

    Private _initialized As Boolean = False

    ''' <summary>
    ''' Returns True when no column is missing, or when ImportRows added the missing ones without
    ''' error. Returns False when the schema query throws or ImportRows reports errors. columnsAdded
    ''' tells the caller whether ImportRows ran.
    ''' </summary>
    Private Function VerifyColumns(ByVal connection As OleDbConnection,
                                   ByVal tableName As String,
                                   ByRef columnsAdded As Boolean) As Boolean

        Dim result As Boolean

        Dim lastIndex As Integer
        Dim index As Integer
        Dim position As Integer

        ' Create command
        Dim sql As String

        Dim reader As OleDbDataReader

        ' Required columns
        Dim requiredColumns As List(Of String) = New List(Of String)

        ' Copies the names into a new list, so removing found columns below leaves MessageTexts
        ' itself unchanged.
        requiredColumns.AddRange(ExcelExportHelper.MessageTexts)

        columnsAdded = False

        lastIndex = requiredColumns.Count - 1

        ' List.IndexOf ignores Option Compare Text, so both sides are uppercased to match
        ' case-insensitively; "Amount" in the table then matches a required "amount".
        For index = 0 To lastIndex
            requiredColumns(index) = UCase(requiredColumns(index))
        Next index

        ' Check if table exists
        sql = "SELECT * FROM " & tableName & " WHERE 1=0"

        ' The WHERE 1=0 filter returns no rows, but the reader still exposes the field names. If
        ' the query throws, for example because the table does not exist, the error is reported
        ' and False is returned with columnsAdded left False.
        Try
            reader = New OleDbCommand(sql, connection).ExecuteReader()
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)

            result = False

            Return result
        End Try

        ' Each table field removes at most one matching required name, so whatever remains
        ' afterwards is the set of missing columns.
        For index = 0 To reader.FieldCount - 1
            position = requiredColumns.IndexOf(UCase(reader.GetName(index)))

            If position = -1 Then Continue For

            requiredColumns.RemoveAt(position)
        Next index

        reader.Close()

        If requiredColumns.Count = 0 Then

            result = True

        Else

            ' The user is only told; the repair always follows, always in _MF mode, whatever mode
            ' the caller works in.
            AppModule.ShowMessage("The table [" & tableName & "] is missing the columns [" &
                                  String.Join("], [", requiredColumns.ToArray()) & "]." & vbCrLf & vbCrLf &
                                  AppModule.DefaultCaption & " will add them.",
                                  vbCritical + vbOKOnly,
                                  AppModule.DefaultCaption)

            columnsAdded = True

            result = ImportRows(AppConstants.StorageMode._MF,
                                connection)

        End If

        Return result

    End Function

    ''' <summary>
    ''' Runs three resource scripts: create statements, alter statements and a comma-separated
    ''' column list. Returns True only if no step recorded an error; any errors are collected and
    ''' shown in one message instead of stopping the run.
    ''' </summary>
    Private Function ImportRows(ByVal mode As AppConstants.StorageMode,
                                ByVal connection As OleDbConnection) As Boolean

        Dim result As Boolean
        Dim createScript As String
        Dim alterScript As String

        Dim createStatements() As String
        Dim alterStatements() As String
        Dim columnStatements() As String

        Dim batchSql As String
        Dim errors As String
        Dim idSql As String

        Dim createIndex As Integer
        Dim pattern As String
        Dim matcher As Regex

        Dim alterIndex As Integer
        Dim columnIndex As Integer

        Dim command As OleDbCommand = New OleDbCommand()

        batchSql = ""

        alterScript = Resources2.TextResource13
        createScript = Resources2.TextResource12

        Dim columnList As String = Resources2.TextResource14

        ' The markers are replaced before the split below. Because ´Y´ contains the split
        ' character, replacing it first stops it from breaking a statement: "a´Y´b" stays one
        ' statement, "aTb", instead of three pieces.
        createScript = Replace(createScript,
                               "'Y'",
                               "T",
                               1,
                               -1,
                               CompareMethod.Text)

        createScript = Replace(createScript,
                               "'N'",
                               "T",
                               1,
                               -1,
                               CompareMethod.Text)

        createScript = Replace(createScript,
                               "´Y´",
                               "T",
                               1,
                               -1,
                               CompareMethod.Text)

        ' A limit of -1 splits at every ´ and keeps empty pieces, so a trailing ´ yields an empty
        ' final statement.
        createStatements = Split(createScript,
                                 "´",
                                 -1,
                                 CompareMethod.Text)

        alterScript = Replace(alterScript,
                              "'Y'",
                              "T",
                              1,
                              -1,
                              CompareMethod.Text)

        alterScript = Replace(alterScript,
                              "'N'",
                              "T",
                              1,
                              -1,
                              CompareMethod.Text)

        alterScript = Replace(alterScript,
                              "´Y´",
                              "T",
                              1,
                              -1,
                              CompareMethod.Text)

        alterStatements = Split(alterScript,
                                "´",
                                -1,
                                CompareMethod.Text)

        ' Each column entry has "." turned into "T" and spaces and hyphens turned into underscores
        ' before the list is split on commas; "a b-c.d" becomes "a_b_cTd".
        columnStatements = Split(Replace(Replace(Replace(columnList,
                                                         ".",
                                                         "T",
                                                         1,
                                                         -1,
                                                         CompareMethod.Text),
                                                 " ",
                                                 "_",
                                                 1,
                                                 -1,
                                                 CompareMethod.Text),
                                         "-",
                                         "_",
                                         1,
                                         -1,
                                         CompareMethod.Text),
                                 ",",
                                 -1,
                                 CompareMethod.Text)

        command = New OleDbCommand()

        command.Connection = connection

        batchSql = ""
        errors = ""

        idSql = ""

        For createIndex = 0 To UBound(createStatements)

            ' In _mCA mode each create statement runs on its own, so a failing statement only adds
            ' an entry to errors and the loop goes on to the next one.
            If mode = AppConstants.StorageMode._mCA Then

                pattern = "[´] as \("

                matcher = New Regex(pattern,
                                    RegexOptions.IgnoreCase)

                createStatements(createIndex) = matcher.Replace(createStatements(createIndex),
                                                                "[´] (")

                pattern = "[´] as,"

                matcher = New Regex(pattern,
                                    RegexOptions.IgnoreCase)

                createStatements(createIndex) = matcher.Replace(createStatements(createIndex),
                                                                "")

                command.CommandText = createStatements(createIndex)

                Try
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    ' A separator is added only between entries, never before the first.
                    If errors <> "" Then
                        errors = errors & "'Y'"
                    End If

                    errors = errors & " " & createStatements(createIndex) & ": " & ex.Message
                End Try

            Else

                ' In the other modes statements are only cleaned and gathered here; they run after
                ' the loop.
                pattern = "[´] as "

                matcher = New Regex(pattern,
                                    RegexOptions.IgnoreCase)

                createStatements(createIndex) = matcher.Replace(createStatements(createIndex),
                                                                "[´] ")

                pattern = "[´]"

                matcher = New Regex(pattern,
                                    RegexOptions.IgnoreCase)

                createStatements(createIndex) = matcher.Replace(createStatements(createIndex),
                                                                "")

                ' A statement containing INT_ID (any case) is kept apart from the others. For
                ' pieces "A", "B INT_ID", "C" this gives batchSql "A, C" and idSql "B INT_ID". If
                ' several contain INT_ID, only the last is kept.
                If InStr(createStatements(createIndex), "INT_ID", CompareMethod.Text) = 0 Then

                    batchSql = CStr(batchSql & IIf(batchSql = "",
                                                   "",
                                                   ", ") & createStatements(createIndex))

                Else

                    idSql = createStatements(createIndex)

                End If

            End If

        Next createIndex

        ' Only _MF executes the gathered statements, first the batch and then the INT_ID
        ' statement. A failure here replaces errors rather than appending to it, so the later
        ' failure's message wins.
        If mode = AppConstants.StorageMode._MF Then

            Try
                command.CommandText = batchSql
                command.ExecuteNonQuery()
            Catch ex As Exception
                errors = "Error: " & ex.Message
            End Try

            Try
                command.CommandText = idSql
                command.ExecuteNonQuery()
            Catch ex As Exception
                errors = "Error: " & ex.Message
            End Try

        End If

        ' A line break separates the create-step errors from those of the alter step.
        If errors <> "" Then
            errors = errors & vbCrLf
        End If

        ' As with create, _mCA runs alter statements one at a time and records each failure with
        ' its statement text.
        If mode = AppConstants.StorageMode._mCA Then

            For alterIndex = 0 To UBound(alterStatements)

                command.CommandText = alterStatements(alterIndex)

                Try
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    If errors <> "" Then
                        errors = errors & "'Y'"
                    End If

                    errors = errors & " " & alterStatements(alterIndex) & ": " & ex.Message
                End Try

            Next alterIndex

        Else

            ' The other modes send all alter statements as one "; "-joined command. One failure
            ' covers the whole batch and is appended with only its message.
            batchSql = String.Join("; ", alterStatements)

            command.CommandText = batchSql

            Try
                command.ExecuteNonQuery()
            Catch ex As Exception
                errors = errors & ": " & ex.Message
            End Try

        End If

        ' A line break separates the alter-step errors from those of the column step.
        If errors <> "" Then
            errors = errors & vbCrLf
        End If

        If mode = AppConstants.StorageMode._mCA Then

            ' The column list follows the same pattern: one command per entry in _mCA mode, a
            ' single joined batch otherwise.
            For columnIndex = 0 To UBound(columnStatements)

                command.CommandText = columnStatements(columnIndex)

                Try
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    If errors <> "" Then
                        errors = errors & vbCrLf
                    End If

                    errors = errors & " " & columnStatements(columnIndex) & ": " & ex.Message
                End Try

            Next columnIndex

        Else

            batchSql = String.Join("; ", columnStatements)

            command.CommandText = batchSql

            Try
                command.ExecuteNonQuery()
            Catch ex As Exception
                errors = errors & ": " & ex.Message
            End Try

        End If

        ' Any text collected in errors during the three steps shows one message and makes the
        ' result False.
        If errors <> "" Then

            AppModule.ShowMessage("Error: " & errors,
                                  vbCritical + vbOKOnly,
                                  AppModule.DefaultCaption)

            result = False

        Else

            result = True

        End If

        Return result

    End Function

    ''' <summary>
    ''' Reloads the server list by calling the same loader used elsewhere, with no sender or event
    ''' arguments.
    ''' </summary>
    Private Sub HandleRefresh(ByVal sender As Object,
                              ByVal e As EventArgs) Handles DbSqlRefreshButton.Click

        LoadServerNames(Nothing, Nothing)

    End Sub

    Private Sub ToggleControls(ByVal sender As Object,
                               ByVal e As EventArgs) Handles DbServerAuthenticationCombo.SelectedIndexChanged

        ' The login name, password and remember-login controls are enabled only while the second
        ' entry (index 1) is selected.
        Dim enabled As Boolean = DbServerAuthenticationCombo.SelectedIndex = 1

        ServerLoginNameBox.Enabled = enabled

        ServerLoginPasswordBox.Enabled = enabled

        RememberServerLoginCheckBox.Enabled = enabled

    End Sub

    ''' <summary>
    ''' For each table named in MessageTexts, asks the importer for its custom columns and sets each
    ''' one with an UPDATE whose right-hand side comes from importer.GetSqlType.
    ''' </summary>
    Private Sub ApplyColumnMap(ByVal connection As OleDbConnection,
                               ByVal mode As AppConstants.StorageMode,
                               ByVal importer As ColumnMetadataImporter)

        Dim values() As String
        Dim sql As String
        Dim expression As String

        Dim lastColumn As Integer
        Dim columnIndex As Integer
        Dim lastValue As Integer
        Dim valueIndex As Integer

        Dim command As OleDbCommand = New OleDbCommand()

        command.Connection = connection

        ' With no importer the method exits before any SQL runs.
        If importer Is Nothing Then Exit Sub

        lastColumn = ExcelExportHelper.MessageTexts.Length - 1

        For columnIndex = 0 To lastColumn

            ' Get the fields
            values = importer.GetCustomColumns(ExcelExportHelper.MessageTexts(columnIndex))

            ' Tables with no custom columns, either Nothing or an empty array, are skipped.
            If values Is Nothing Then Continue For

            If values.Length < 1 Then Continue For

            ' How many fields should be updated
            lastValue = values.Length - 1

            For valueIndex = 0 To lastValue

                ' The UPDATE is built only when ColumnExists reports the trimmed name as not found
                ' in that table.
                If Not CBool(ExcelExportHelper.ColumnExists(connection,
                                                            ExcelExportHelper.MessageTexts(columnIndex),
                                                            values(valueIndex).Trim())) Then

                    importer.GetColumnKind(ExcelExportHelper.MessageTexts(columnIndex),
                                  values(valueIndex))

                    sql = "UPDATE [" & ExcelExportHelper.MessageTexts(columnIndex) & "] SET "

                    sql = sql & "[" & values(valueIndex).Trim() & "] = "

                    ' Get the original value from the new field
                    expression = importer.GetSqlType(ExcelExportHelper.MessageTexts(columnIndex),
                                              values(valueIndex))

                    ' In _MF mode the expression is rewritten before use, and anything matching
                    ' none of the branches is not run at all.
                    If mode = AppConstants.StorageMode._MF Then

                        If InStr(expression, "T", CompareMethod.Text) <> 0 Then

                            expression = Replace(expression,
                                                 "T",
                                                 "/* T */",
                                                 1,
                                                 -1,
                                                 CompareMethod.Text)

                        ElseIf InStr(expression, "SELECT ", CompareMethod.Text) <> 0 Then

                        ElseIf InStr(expression, "UPDATE ", CompareMethod.Text) <> 0 Then

                            expression = Replace(expression,
                                                 "UPDATE ",
                                                 "/* UPDATE */ ",
                                                 1,
                                                 -1,
                                                 CompareMethod.Text)

                        ElseIf InStr(expression, "INSERT ", CompareMethod.Text) <> 0 Then

                            expression = Replace(expression,
                                                 "INSERT ",
                                                 "/* INSERT */ ",
                                                 1,
                                                 -1,
                                                 CompareMethod.Text)

                        ElseIf InStr(expression, """", CompareMethod.Text) <> 0 Then

                            ' Double quotes are stripped, so "5" in quotes becomes 5 and the
                            ' command reads UPDATE [table] SET [column] = 5.
                            expression = Replace(expression,
                                                 """",
                                                 "",
                                                 1,
                                                 -1,
                                                 CompareMethod.Text)

                        Else

                            ' Skips to the next value, so no UPDATE is sent for this column.
                            Continue For

                        End If

                    End If

                    command.CommandText = sql & expression

                    ' This call is outside any Try, so a failing UPDATE propagates to the caller
                    ' and stops the remaining values and tables.
                    command.ExecuteNonQuery()

                End If

            Next valueIndex

        Next columnIndex

    End Sub

    ''' <summary>
    ''' Opens the log window modally for the connection key given to the constructor.
    ''' </summary>
    Private Sub OpenLog(ByVal sender As Object,
                        ByVal e As EventArgs)

        Call New LogForm(_connectionKey).ShowDialog()

    End Sub

    Private Sub OpenDetails(ByVal sender As Object,
                            ByVal e As EventArgs) Handles ArchiveDataButton.Click

        Dim archive As ArchiveForm = New ArchiveForm

        ' SetReport runs before ShowDialog so the archive window already has the form id and
        ' connection key when it appears.
        archive.SetReport(_formId, _connectionKey)

        archive.ShowDialog()

    End Sub

    Private Sub OpenSummary(ByVal sender As Object,
                            ByVal e As EventArgs)

        Dim summary As UnbalancedAccountsForm = New UnbalancedAccountsForm

        ' As with the archive window, the id and key are set before the modal dialog opens.
        summary.SetPage(_formId, _connectionKey)

        summary.ShowDialog()

    End Sub

    Private Sub SyncFlagBox(ByVal sender As Object,
                            ByVal e As EventArgs) Handles PrintAutoPrintCheck.CheckedChanged

        ' New-invoice auto-printing can be chosen only while auto-print itself is checked;
        ' unchecking it disables the option but keeps its check state.
        PrintAutoPrintNewInvoicesCheck.Enabled = PrintAutoPrintCheck.CheckState = CheckState.Checked

    End Sub

    Private Sub SyncOptionState(ByVal sender As Object,
                                ByVal e As EventArgs) Handles PrintShowDialogCheck.CheckedChanged

        ' When the print dialog is shown the copy count is not edited here, so the copies box is
        ' disabled.
        If PrintShowDialogCheck.CheckState = CheckState.Checked Then

            PrintCopiesBox.Enabled = False

        Else

            PrintCopiesBox.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Writes the print options to the active configuration and then refreshes the list windows.
    ''' </summary>
    Private Sub SaveSettings2(ByVal sender As Object,
                              ByVal e As EventArgs) Handles PrintApplyButton.Click

        Try

            ' Each check box is stored as a Boolean that is True only for the Checked state, so an
            ' Indeterminate box is saved as False.
            AppModule.ActiveConfig(AppConstants.SettingKey.UIS_PRINT_AUTO_PRINT) = PrintAutoPrintCheck.CheckState = CheckState.Checked
            AppModule.ActiveConfig(AppConstants.SettingKey.UIS_PRINT_AUTO_PRINT_NEW_INVOICES) = PrintAutoPrintNewInvoicesCheck.CheckState = CheckState.Checked

            AppModule.ActiveConfig(AppConstants.SettingKey.UIS_PRINT_SHOW_DIALOG) = PrintShowDialogCheck.CheckState = CheckState.Checked

            AppModule.ActiveConfig(AppConstants.SettingKey.UIS_PRINT_PRINTER) = PrintPrinterComboBox.Text

            ' The copy count is stored only if the trimmed text is numeric; "abc" keeps the
            ' earlier value and " 3 " stores 3. CInt rounds "2.5" to 2, and a value too large for
            ' Integer throws into the Catch below after the earlier settings were already written.
            If IsNumeric(Trim(PrintCopiesBox.Text)) Then

                AppModule.ActiveConfig(AppConstants.SettingKey.UIS_PRINT_COPIES) = CInt(Trim(PrintCopiesBox.Text))

            End If

            ExcelExportHelper.RefreshListWindows(False)

        Catch ex As Exception

            ' Errors are reported through the shared formatter with this form's id instead of
            ' being raised to the caller.
            AppModule.FormatErrorMessage(_formId,
                                         ex,
                                         "",
                                         False)

        End Try

    End Sub

    Public Sub New(ByVal formId As Integer, ByVal connectionKey As String)

        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me._formId = formId
        ' The id and key stored here are passed on to error reports and to every dialog this form
        ' opens.
        Me._connectionKey = connectionKey

    End Sub

    Private Sub OnFormClosing(ByVal sender As Object,
                              ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                              Handles Me.FormClosing

        ' The settings reference is cleared when the form closes.
        Me._settings = Nothing

    End Sub

End Class
