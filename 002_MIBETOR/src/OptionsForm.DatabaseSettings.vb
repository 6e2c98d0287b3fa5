' Holds the options form's ID-format and database-connection handlers, with Option Compare Text
' making the file's = and InStr string comparisons case-insensitive. ApplyIdFormats checks the
' counter, prefix and digit-count boxes, then writes each counter and prefix through _settings and
' reloads. LoadServerNames fills the server list from SqlDataSourceEnumerator, and picking a
' server makes RefreshDatabaseList open an OLE DB connection and list that server's databases.
' SaveDatabaseSettings builds the same kind of connection string, then either verifies an existing
' database or creates one through CreateDatabase, and finally stores the configuration and closes
' the form.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.Sql

Partial Friend Class OptionsForm
    Inherits MainForm2

    ''' <summary>
    ''' Runs in stages and stops at the first failure: numeric boxes, prefix contents, then lengths,
    ''' where the prefix length plus the digit count must fit the column's maximum length. Example:
    ''' prefix "CU" (2 characters) with 6 digits needs 8; if GetMaxLength gives 7, the message shows
    ''' 7 and the customer prefix box gets the focus.
    ''' </summary>
    Private Sub ApplyIdFormats(ByVal sender As Object, ByVal e As System.EventArgs) Handles IdApplyButton.Click
        Dim maxLength As Short
        Dim msg As String, suffix As String

        ' Each failed check shows its own message and focuses its box, and allowEmpty False makes
        ' an empty box fail; IdDigitsBox passes here before any CInt on it below, though CInt
        ' still rounds fractional text, e.g. 2.5 becomes 2 under banker's rounding.
        If Not ValidateNumericBox(IdValueCustomerBox, "Refresh", False) Then Exit Sub
        If Not ValidateNumericBox(IdValueProductBox, "", False) Then Exit Sub
        If Not ValidateNumericBox(IdValueInvoiceBox, "", False) Then Exit Sub
        If Not ValidateNumericBox(IdValueQuoteBox, "", False) Then Exit Sub
        If Not ValidateNumericBox(IdDigitsBox, "", False) Then Exit Sub

        msg = ""
        Dim reportConfig = ExcelExportHelper.ReportConfigs(_connectionKey)

        ' Each prefix is trimmed before the search; a hit stops the whole apply with the message
        ' held in msg, shown with an information icon for invoice and quote and an exclamation
        ' icon for the others.
        If InStr(Trim(IdFormatCustomerBox.Text), "", CompareMethod.Text) <> 0 Then
            AppModule.ShowMessage(msg, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If
        If InStr(Trim(IdFormatProductBox.Text), "", CompareMethod.Text) <> 0 Then
            AppModule.ShowMessage(msg, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If
        If InStr(Trim(IdFormatInvoiceBox.Text), "", CompareMethod.Text) <> 0 Then
            AppModule.ShowMessage(msg, MsgBoxStyle.Information, AppModule.DefaultCaption)
            Exit Sub
        End If
        If InStr(Trim(IdFormatQuoteBox.Text), "", CompareMethod.Text) <> 0 Then
            AppModule.ShowMessage(msg, MsgBoxStyle.Information, AppModule.DefaultCaption)
            Exit Sub
        End If
        If InStr(Trim(IdFormatPurchaseOrderBox.Text), "", CompareMethod.Text) <> 0 Then
            AppModule.ShowMessage(msg, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If

        ' CShort throws OverflowException for a length above 32767.
        With _settings
            suffix = ""
            maxLength = CShort(.GetMaxLength(_settings.CustomerColumn, ""))
            ' The prefix is measured trimmed, matching the trimmed text that is later written.
            If Len(Trim(IdFormatCustomerBox.Text)) + CInt(IdDigitsBox.Text) > maxLength Then
                AppModule.ShowMessage("" & CStr(maxLength) & suffix, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                IdFormatCustomerBox.Focus()
                Exit Sub
            End If

            maxLength = CShort(.GetMaxLength(_settings.InvoiceColumn, ""))
            If Len(Trim(IdFormatInvoiceBox.Text)) + CInt(IdDigitsBox.Text) > maxLength Then
                AppModule.ShowMessage("" & CStr(maxLength) & suffix, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                IdFormatInvoiceBox.Focus()
                Exit Sub
            End If

            maxLength = CShort(.GetMaxLength(_settings.QuoteColumn, ""))
            If Len(Trim(IdFormatQuoteBox.Text)) + CInt(IdDigitsBox.Text) > maxLength Then
                AppModule.ShowMessage("" & CStr(maxLength) & suffix, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                IdFormatQuoteBox.Focus()
                Exit Sub
            End If

            maxLength = CShort(.GetMaxLength(_settings.ProductColumn, ""))
            If Len(Trim(IdFormatProductBox.Text)) + CInt(IdDigitsBox.Text) > maxLength Then
                AppModule.ShowMessage("" & CStr(maxLength) & suffix, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                IdFormatProductBox.Focus()
                Exit Sub
            End If
        End With

        ' Writes run in order customer, product, invoice, quote, purchase order; an exception at
        ' any step jumps to the Catch, so earlier writes stay done and RowCount, LoadRows and the
        ' list refresh are skipped.
        Try
            With _settings
                .TryUpdateRecord(_settings.CustomerColumn, CInt(IdValueCustomerBox.Text), Trim(IdFormatCustomerBox.Text))
                .TryUpdateRecord(_settings.ProductColumn, CInt(IdValueProductBox.Text), Trim(IdFormatProductBox.Text))
                .TryUpdateRecord(_settings.InvoiceColumn, CInt(IdValueInvoiceBox.Text), Trim(IdFormatInvoiceBox.Text))
                .TryUpdateRecord(_settings.QuoteColumn, CInt(IdValueQuoteBox.Text), Trim(IdFormatQuoteBox.Text))
                .TryUpdateRecord(_settings.PurchaseOrderColumn, CInt(IdValuePurchaseOrderBox.Text), Trim(IdFormatPurchaseOrderBox.Text))
                ' RowCount takes the digit count and is assigned before LoadRows runs;
                ' RefreshListWindows follows only when both succeed.
                .RowCount = CInt(IdDigitsBox.Text)
                .LoadRows()
            End With
            ExcelExportHelper.RefreshListWindows(False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a server selection change and is also called by CreateDatabase with Nothing for both
    ''' arguments, which it never reads. Authentication index 0 sets a single fixed
    ''' connection-string entry, any other index puts the login name and password from the boxes
    ''' into it.
    ''' </summary>
    Private Sub RefreshDatabaseList(ByVal sender As Object, ByVal e As System.EventArgs) Handles DbServerNamesComboBox.SelectedIndexChanged
        Dim serverName As String
        Dim connection As OleDbConnection
        Dim builder As OleDbConnectionStringBuilder
        Dim retorno As OleDbCommand = Nothing
        Dim rdr As OleDbDataReader = Nothing

        ' Index -1 means nothing is selected, e.g. right after LoadServerNames clears the items,
        ' so there is no server to query.
        If DbServerNamesComboBox.SelectedIndex = -1 Then Exit Sub

        If DbDatabaseNameComboBox.Items.Count > 0 Then
            DbDatabaseNameComboBox.Items.Clear()
        End If

        serverName = CStr(DbServerNamesComboBox.SelectedItem)
        builder = New OleDbConnectionStringBuilder
        builder.Provider = ""
        builder.DataSource = serverName

        If DbServerAuthenticationCombo.SelectedIndex = 0 Then
            builder("") = ""
        Else
            builder("") = ServerLoginNameBox.Text
            builder("") = ServerLoginPasswordBox.Text
        End If

        connection = New OleDbConnection
        connection.ConnectionString = builder.ConnectionString

        ' The wait cursor covers only the open; the Finally restores it whether Open succeeds or
        ' throws.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            connection.Open()
        Catch ex As Exception
            ' On a failed open the connection is disposed and the method returns before querying,
            ' leaving the database list empty since it was cleared above.
            If connection IsNot Nothing Then
                If (connection.State And ConnectionState.Open) = ConnectionState.Open Then
                    connection.Close()
                End If
                connection.Dispose()
                connection = Nothing
            End If
            AppModule.FormatErrorMessage(_formId, ex, "", False)
            Exit Sub
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

        ' Each row's first column becomes one database name; if reading fails midway, names
        ' already read stay in the list, and the Finally still closes the reader and disposes the
        ' command.
        Try
            retorno = New OleDbCommand("", connection)
            rdr = retorno.ExecuteReader()

            While rdr.Read()
                DbDatabaseNameComboBox.Items.Add(CStr(rdr(0)))
            End While
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            If rdr IsNot Nothing Then
                rdr.Close()
                rdr = Nothing
            End If
            If retorno IsNot Nothing Then
                retorno.Dispose()
                retorno = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs two commands, each built from fixed text plus the bracket-quoted name, then ImportRows
    ''' in _MF mode on the same connection. Returns ImportRows' result, or False when ImportRows or
    ''' either command throws. The Finally closes and disposes the passed-in connection in every
    ''' case.
    ''' </summary>
    Private Function CreateDatabase(ByVal connection As OleDbConnection, ByVal databaseName As String) As Boolean
        Dim retorno As OleDbCommand = New OleDbCommand()

        retorno.Connection = connection
        retorno.CommandText = "" & QuoteIdentifier(databaseName)

        Dim Ok As Boolean = False

        Try
            retorno.ExecuteNonQuery()
            ' The same command object is reused with new text, and runs only if the first command
            ' succeeded.
            retorno.CommandText = "" & QuoteIdentifier(databaseName)
            retorno.ExecuteNonQuery()

            Try
                Ok = ImportRows(AppConstants.StorageMode._MF, connection)
            Catch insEx As Exception
                AppModule.FormatErrorMessage(_formId, insEx, "", False)
                Return False
            End Try

            ' Re-reads database names for whichever server is selected in the combo; reached
            ' whenever ImportRows returns, even with False.
            RefreshDatabaseList(Nothing, Nothing)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        Finally
            If retorno IsNot Nothing Then
                retorno.Dispose()
            End If
            If connection IsNot Nothing Then
                If (connection.State And ConnectionState.Open) = ConnectionState.Open Then
                    connection.Close()
                End If
                connection.Dispose()
            End If
        End Try

        Return Ok
    End Function

    ''' <summary>
    ''' Wraps the name in square brackets and doubles each closing bracket, so My]Db becomes
    ''' [My]]Db] and the name cannot end the bracket early; a Nothing name throws on Replace.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Clears both lists first, so no database names from a previous server remain. Each enumerated
    ''' row adds one entry: a single column value when the tested column matches, otherwise two
    ''' column values joined.
    ''' </summary>
    Private Sub LoadServerNames(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim row As DataRow
        Dim dT As DataTable = Nothing

        DbServerNamesComboBox.Items.Clear()
        DbDatabaseNameComboBox.Items.Clear()

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            dT = SqlDataSourceEnumerator.Instance.GetDataSources()

            For Each row In dT.Rows
                If CStr(row("")) = "" Then
                    DbServerNamesComboBox.Items.Add(row(""))
                Else
                    DbServerNamesComboBox.Items.Add(CStr(row("")) & "" & CStr(row("")))
                End If
            Next
        Catch ex As Exception
            ' The message carries the exception text; servers added before the failure stay in the
            ' list.
            AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            If dT IsNot Nothing Then
                dT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the server, the database name and, for authentication index 1, both login and
    ''' password, focusing the password box when it is empty and the login box otherwise. The
    ''' database name enters the connection string only when no new database is being created.
    ''' </summary>
    Private Sub SaveDatabaseSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles DbSqlConnectButton.Click
        Dim builder As OleDbConnectionStringBuilder
        Dim connection As OleDbConnection
        Dim result As Boolean
        Dim found As Boolean = False

        result = True

        If Trim(DbServerNamesComboBox.Text) = "" Then
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            DbServerNamesComboBox.Focus()
            Exit Sub
        End If

        If Trim(DbDatabaseNameComboBox.Text) = "" Then
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            DbDatabaseNameComboBox.Focus()
            Exit Sub
        End If

        If DbServerAuthenticationCombo.SelectedIndex = 1 Then
            If ServerLoginNameBox.Text = "" OrElse ServerLoginPasswordBox.Text = "" Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                If ServerLoginPasswordBox.Text = "" Then
                    ServerLoginPasswordBox.Focus()
                Else
                    ServerLoginNameBox.Focus()
                End If
                Exit Sub
            End If
        End If

        builder = New OleDbConnectionStringBuilder
        builder.Provider = ""
        builder.DataSource = DbServerNamesComboBox.Text

        If DbServerAuthenticationCombo.SelectedIndex = 0 Then
            builder("") = ""
        Else
            builder("") = ServerLoginNameBox.Text
            builder("") = ServerLoginPasswordBox.Text
        End If

        If Not DbServerCreateNewDatabaseCheck.Checked Then
            builder("") = DbDatabaseNameComboBox.Text
        End If

        connection = New OleDbConnection
        connection.ConnectionString = builder.ConnectionString

        Try
            ' A failed open shows the exception text and ends the save with nothing stored.
            connection.Open()
        Catch ex As Exception
            AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Exit Sub
        End Try

        ' The trimmed name is written back so the verify or create step and the stored
        ' configuration use the same text.
        DbDatabaseNameComboBox.Text = Trim(DbDatabaseNameComboBox.Text)

        If Not DbServerCreateNewDatabaseCheck.Checked Then
            result = VerifyColumns(connection, DbDatabaseNameComboBox.Text, found)
        Else
            result = CreateDatabase(connection, DbDatabaseNameComboBox.Text)
        End If

        ' Column mapping runs for a new database or when found is True after the verify call;
        ' result alone does not decide it.
        If DbServerCreateNewDatabaseCheck.Checked OrElse found Then
            ApplyColumnMap(connection, AppConstants.StorageMode._MF, ExcelExportHelper.ReportConfigs(_connectionKey).Options)
        End If

        connection.Close()

        ' The configuration is stored only when result is True; if ConfigureStorage throws, Close
        ' is never reached and the form stays open showing the error.
        If result Then
            Try
                ExcelExportHelper.ReportConfigs(_connectionKey).ConfigureStorage(AppConstants.StorageMode._MF, Trim(DbDatabaseNameComboBox.Text), Trim(DbServerNamesComboBox.Text), CStr(DbServerAuthenticationCombo.SelectedIndex), ServerLoginNameBox.Text, ServerLoginPasswordBox.Text, RememberServerLoginCheckBox.Checked, True)
                AppModule.ShowMessage(AppModule.DefaultCaption & "", MsgBoxStyle.Information, AppModule.DefaultCaption)
                Close()
                ExcelExportHelper.CloseOpenWindows(_formId, _connectionKey, True)
            Catch ex As Exception
                AppModule.FormatErrorMessage(_formId, ex, "", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' False, with a message and the focus on the box, when its text is not a number. An empty box
    ''' passes only when allowEmpty is True.
    ''' </summary>
    Private Function ValidateNumericBox(ByVal textBox As TextBox, ByVal fieldName As String, ByVal allowEmpty As Boolean) As Boolean
        ' The text is trimmed before both checks, so a box holding only spaces counts as empty.
        If allowEmpty AndAlso Trim(textBox.Text) = "" Then Return True
        If Not IsNumeric(Trim(textBox.Text)) Then
            AppModule.ShowMessage("" & fieldName & "", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            textBox.Focus()
            Return False
        End If
        Return True
    End Function

End Class
