' Handles the options form's buttons for lookup defaults and database files. It saves the default
' lookup values into the shared settings object, and it opens a modal grid editor for one lookup
' column. It can also write a new database file from embedded bytes, optionally fill that file's
' column map over OleDb, and point the report config at a new or existing file. Handlers share
' _settings, _formId and _connectionKey, and reach the active config through
' ExcelExportHelper.ReportConfigs(_connectionKey). Option Compare Text makes every string "="
' comparison here case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Partial Friend Class OptionsForm
    Inherits MainForm2

    Friend WithEvents StatementSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents StatementSubjectBox As System.Windows.Forms.TextBox
    Friend WithEvents AgingSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents AgingSubjectBox As System.Windows.Forms.TextBox
    Friend WithEvents ReportSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents TemplateTablePanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents QuoteLabel As System.Windows.Forms.Label
    Friend WithEvents PurchaseOrderLabel As System.Windows.Forms.Label
    Friend WithEvents AgingReportLabel As System.Windows.Forms.Label
    Friend WithEvents StatementReportLabel As System.Windows.Forms.Label
    Friend WithEvents InvoiceTemplateButton As System.Windows.Forms.Button
    Friend WithEvents QuoteTemplateButton As System.Windows.Forms.Button
    Friend WithEvents PurchaseOrderTemplateButton As System.Windows.Forms.Button
    Friend WithEvents AgingReportTemplateButton As System.Windows.Forms.Button
    Friend WithEvents StatementTemplateButton As System.Windows.Forms.Button
    Friend WithEvents TemplateFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TemplatePanel As System.Windows.Forms.Panel
    Friend WithEvents ApplyCurrencyFormatCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CompactDatabaseButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Writes all five combo texts into the settings before LoadRows runs, then refreshes the list
    ''' windows. Any failure, including a failed index conversion, is reported with the
    ''' "Click(cmdSave)" prefix.
    ''' </summary>
    Private Sub SaveSettings(sender As Object, e As EventArgs) Handles MiscApplyButton.Click
        Try
            Dim settings As ColumnMetadataImporter = _settings
            ' CShort throws OverflowException for column numbers outside -32768 to 32767, which
            ' the Catch below reports.
            settings(CShort(settings.PaymentTypeColumn)) = DefaultPaymentTypeCombo.Text
            settings(CShort(settings.ShipOptionColumn)) = DefaultShipOptionCombo.Text
            settings(CShort(settings.CustomerCategoryColumn)) = DefaultCustomerCategoryCombo.Text
            settings(CShort(settings.ProductCategoryColumn)) = DefaultProductCategoryCombo.Text
            settings(CShort(settings.SalesRepColumn)) = DefaultSalesRepCombo.Text
            settings.LoadRows()

            ExcelExportHelper.RefreshListWindows(False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, New Exception("Click(cmdSave)" & vbNewLine & ex.Message), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves five buttons. The sender is matched by reference, so a button added to
    ''' the Handles list also needs a branch, or it falls into the Else message and opens nothing.
    ''' </summary>
    Private Sub LaunchEditor(sender As Object, e As EventArgs) Handles EditPaymentTypeButton.Click, MiscEditShipOptionButton.Click, MiscEditCustomerCategoryButton.Click, MiscEditProductCategoryButton.Click, MiscEditSalesRepButton.Click
        Dim columnIndex As Integer
        Dim tableName As String
        ' The cast runs outside the Try, so a sender that is not a Button throws out of the
        ' handler.
        Dim clickedButton As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)

        If clickedButton Is MiscEditCustomerCategoryButton Then
            columnIndex = _settings.CustomerCategoryColumn
            tableName = ""
        ElseIf clickedButton Is EditPaymentTypeButton Then
            columnIndex = _settings.PaymentTypeColumn
            tableName = ""
        ElseIf clickedButton Is MiscEditProductCategoryButton Then
            columnIndex = _settings.ProductCategoryColumn
            tableName = ""
        ElseIf clickedButton Is MiscEditSalesRepButton Then
            columnIndex = _settings.SalesRepColumn
            tableName = ""
        ElseIf clickedButton Is MiscEditShipOptionButton Then
            columnIndex = _settings.ShipOptionColumn
            tableName = ""
        Else
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If

        Try
            ' ShowDialog is modal, so this handler returns only after the grid form closes.
            Call New DataGridForm(_formId, _connectionKey, tableName, columnIndex).ShowDialog()
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, New Exception("" & ex.Message), "", False)
        End Try
    End Sub

    Private Sub OpenCompactDialog(sender As Object, e As EventArgs) Handles CompactDatabaseButton.Click
        Dim templateFile = ""
        ' The template path stays empty when the config has no Options, and the compact form
        ' receives "".
        If ExcelExportHelper.ReportConfigs(_connectionKey).Options IsNot Nothing Then templateFile = ExcelExportHelper.ReportConfigs(_connectionKey).Options.FilePath
        Call New CompactDatabaseForm(_connectionKey, templateFile).ShowDialog()
    End Sub

    Private Sub BackUpDatabase(sender As Object, e As EventArgs) Handles DbAccessCreateButton.Click
        Dim filePath As String
        Dim fileBytes As Byte()
        Dim connection As OleDbConnection
        Dim filepicker As New System.Windows.Forms.SaveFileDialog()

        ' OverwritePrompt asks before an existing file is replaced, because the write below
        ' overwrites rather than appends.
        filepicker.OverwritePrompt = True
        filepicker.Filter = ""
        filepicker.FilterIndex = 0
        If filepicker.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        filePath = filepicker.FileName
        If filePath = "" Then Exit Sub

        Try
            ' Chooses the embedded bytes by the last four characters, case-insensitively. For
            ' example, "data.Post" ends in "Post" and gets BinaryResource03, while "data.mdb" gets
            ' BinaryResource04.
            If StrComp(Strings.Right(filePath, 4), "post", CompareMethod.Text) = 0 Then
                fileBytes = Resources2.BinaryResource03
            Else
                fileBytes = Resources2.BinaryResource04
            End If
            ' Passing False replaces the whole file. A failed write exits, so no connection is
            ' attempted on a missing or partial file.
            My.Computer.FileSystem.WriteAllBytes(filePath, fileBytes, False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
            Exit Sub
        End Try

        ' Column mapping runs only when the current config has Options with a Connection;
        ' otherwise the new file keeps just the embedded bytes.
        If ExcelExportHelper.ReportConfigs(_connectionKey).Options IsNot Nothing AndAlso ExcelExportHelper.ReportConfigs(_connectionKey).Options.Connection IsNot Nothing Then
            Dim builder As New OleDbConnectionStringBuilder()
            Try
                ' IntPtr.Size = 4 means a 32-bit process, so the provider depends on both process
                ' bitness and file extension.
                If IntPtr.Size = 4 AndAlso StrComp(Strings.Right(filePath, 4), "", CompareMethod.Text) = 0 Then
                    builder.Provider = ""
                Else
                    builder.Provider = ""
                End If
                builder.DataSource = filePath
                builder("") = ""
                connection = New OleDbConnection()
                connection.ConnectionString = builder.ConnectionString
                connection.Open()
                ApplyColumnMap(connection, AppConstants.StorageMode._mCA, ExcelExportHelper.ReportConfigs(_connectionKey).Options)
                connection.Close()
            Catch ex As Exception
                AppModule.FormatErrorMessage(_formId, ex, "", False)
            Finally
                ' Covers the path where Open or ApplyColumnMap throws. The Nothing check handles a
                ' failure before the connection object is created.
                If connection IsNot Nothing Then connection.Close()
            End Try
        End If

        ' This prompt is reached whether the mapping step ran, was skipped or failed; only a
        ' failed file write stops earlier.
        If AppModule.ShowMessage("Email template copied. Would you like to open the file to preview the template?", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
            Try
                ' Storage is reconfigured first, then this form closes, then the windows tied to
                ' this form and connection key close. A ConfigureStorage failure leaves every
                ' window open.
                ExcelExportHelper.ReportConfigs(_connectionKey).ConfigureStorage(AppConstants.StorageMode._mCA, filePath, "", "", "", "", False, True)
                Me.Close()
                ExcelExportHelper.CloseOpenWindows(_formId, _connectionKey, True)
            Catch ex As Exception
                AppModule.FormatErrorMessage(_formId, ex, "", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Points the config at an existing file chosen by the user, then offers to save the Book and
    ''' closes the windows as in the new-file path. A cancelled picker returns "" and nothing
    ''' changes.
    ''' </summary>
    Private Sub CompactDatabase(sender As Object, e As EventArgs) Handles DbAccessOpenButton.Click
        Dim filePath As String = GetFilePathFromUser()
        If filePath = "" Then Exit Sub

        Try
            ExcelExportHelper.ReportConfigs(_connectionKey).ConfigureStorage(AppConstants.StorageMode._mCA, filePath, "", "", "", "", False, True)
            ' The save question is asked only after ConfigureStorage has succeeded, and saving
            ' uses whatever Book the config then holds.
            If AppModule.ShowMessage("" & My.Computer.FileSystem.GetName(_connectionKey) & "", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
                ExcelExportHelper.ReportConfigs(_connectionKey).Book.Save()
            End If
            Me.Close()
            ExcelExportHelper.CloseOpenWindows(_formId, _connectionKey, True)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for an existing database file. Returns "" when the dialog is cancelled.
    ''' </summary>
    Private Function GetFilePathFromUser() As String
        Dim filepicker As New System.Windows.Forms.OpenFileDialog()

        ' CheckFileExists makes the dialog refuse names that do not exist, so a non-empty result
        ' names an existing file.
        filepicker.CheckFileExists = True
        If filepicker.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return ""
        Return filepicker.FileName
    End Function

End Class
