' String comparisons in this form ignore case under Option Compare Text. The form edits one
' customer row held in BoundRecord. CanApplyStage takes the stage numbers of the toolbar buttons
' that Load adds, and for each one it deletes, saves, or opens a dialog for prices, sales,
' invoices, payments, export or e-mail. CanClose checks the text boxes, writes them into the row,
' adds the row to its table when it is attached, and reloads the table. IsRecordValid copies the
' row back into the controls. The saveInProgress flag is set only around stage 99's
' ProcessSaveStage call, and CanClose skips its redisplay while the flag is set.
Option Compare Text
Partial Friend Class CustomerForm
    Inherits DataEditForm
    ''' <summary>
    ''' True only while stage 99 runs ProcessSaveStage. CanClose reads it to skip calling
    ''' IsRecordValid during that save, and Load resets it to False.
    ''' </summary>
    Private saveInProgress As Boolean

#Region "New"
    Friend Sub New(ByVal kind As Integer, ByVal tableKey As String, ByVal record As TypedDataRow)
        ' The base class receives the entry kind, the table key, the _c1 value from this table's
        ' report options, and the row to edit.
        MyBase.New(kind, tableKey, ExcelExportHelper.ReportConfigs(tableKey).Options._c1, record)
        'This call is required by the designer.
        InitializeComponent()

    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Runs one toolbar stage and returns True unless a branch below returns False. Most branches
    ''' catch their own exceptions, report them through FormatErrorMessage and still return True.
    ''' </summary>
    Friend Overrides Function CanApplyStage(ByVal stage As Integer) As Boolean
        ' Read once here and used later by stages 6, 9, 20 and 21.
        Dim config As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options
        Dim customerId As String
        Dim customerName As String
        Dim title As String
        Dim view As DataView

        Select Case stage
            ' Stages 3 and 100 both delete the customer. The ID and name are read before Delete,
            ' so the error message can still show them if the delete or the reload fails.
            Case 3, 100
                customerId = CStr(BoundRecord("CustomerID"))
                customerName = CStr(BoundRecord("CustomerName"))
                If AppModule.ShowMessage("Are you sure that you want to delete customer " & customerId & " - " & customerName & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
                    Try
                        BoundRecord.Delete()
                        ' The table is reloaded right after the delete, and the form closes only
                        ' when it is shown.
                        ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()
                        If (Me.Visible) Then Me.Close()
                    Catch ex As Exception
                        AppModule.ShowMessage("Error deleting customer " & customerId & " - " & customerName & ": " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                    End Try
                End If
            ' Saves through the same checks CanClose runs. List windows are refreshed only when
            ' the save succeeds.
            Case 4
                Try
                    If CanClose() = True Then
                        ExcelExportHelper.RefreshListWindows(True)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 5
                Try
                    ' Shown as a modal dialog, so this call does not return until the special
                    ' price form closes.
                    Dim priceDialog As New SpecialPriceForm(EntryKind, TableName, BoundRecord)
                    priceDialog.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 6
                Try
                    ' Lists only active customers, using the _4bA view from the table config.
                    Dim activeGrid As New DataGridForm(EntryKind, TableName, "CustomerStatus = 'Active'", config._4bA)
                    activeGrid.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 8
                Try
                    ' The stored address is tried first. If it is empty, the trimmed text box is
                    ' used, so an address typed in but not yet saved still works.
                    Dim email As String = CStr(BoundRecord("Email"))
                    If email = "" Then
                        email = Trim(EmailTextBox.Text)
                    End If
                    If email <> "" Then
                        ' Wait blocks until the launch task finishes, so a failure to start the
                        ' mail handler is caught below.
                        AsyncLauncher.StartProcessAsync("mailto:" & email).Wait()
                    Else
                        AppModule.ShowMessage("There is no e-mail address for this customer.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        ' Returns False when neither source has an address.
                        Return False
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 9
                Try
                    customerId = CStr(BoundRecord("CustomerID"))
                    customerName = CStr(BoundRecord("CustomerName"))
                    title = "Sales (" & customerName & ")"
                    ' Any apostrophe in the ID is doubled to keep the filter valid. For example,
                    ' O'Neil becomes CustomerID = 'O''Neil'. Sales are listed newest first.
                    view = ExcelExportHelper.ReportConfigs(TableName).Options.QueryView(config._31, "CustomerID = '" & Replace(customerId, "'", "''") & "'", "SaleDate DESC", True, True)
                    Dim salesGrid As New DataGridForm(EntryKind, TableName, title, view, BoundRecord)
                    salesGrid.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 10
                Try
                    ' Slot 0 of this table's report config writes its sheet data and then this
                    ' record. After that, every open window for the table is closed.
                    Dim sheet As ComInteropHelpers = ExcelExportHelper.ReportConfigs(TableName).GetSlot(0)
                    sheet.WriteSheetData()
                    sheet.WriteRecordToLine(BoundRecord, -1)
                    ExcelExportHelper.CloseOpenWindows(EntryKind, TableName, True)
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 11
                Try
                    ' Opens the export dialog for this record only, with mode 1.
                    Dim exportDialog As New ExportForm(EntryKind, TableName, 1, BoundRecord)
                    exportDialog.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 20
                Try
                    customerId = CStr(BoundRecord("CustomerID"))
                    customerName = CStr(BoundRecord("CustomerName"))
                    title = "Invoices (" & customerName & ")"
                    ' Uses the same quoted customer filter as stage 9, on the _q1 view, with no
                    ' sort order.
                    view = ExcelExportHelper.ReportConfigs(TableName).Options.QueryView(config._q1, "CustomerID = '" & Replace(customerId, "'", "''") & "'", "", True, True)
                    Dim invoiceGrid As New DataGridForm(EntryKind, TableName, title, view, BoundRecord)
                    invoiceGrid.ShowDialog()
                    ' Shows BoundRecord in the controls again after the grid dialog closes.
                    IsRecordValid()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 21
                Try
                    customerId = CStr(BoundRecord("CustomerID"))
                    customerName = CStr(BoundRecord("CustomerName"))
                    title = "Open invoices (" & customerName & ")"
                    ' Narrows stage 20's filter to a non-empty CustomerID. It also adds a
                    ' condition that FormatCellValue builds from MissingValues._nf, with a flag
                    ' for whether the storage mode is _MF.
                    view = ExcelExportHelper.ReportConfigs(TableName).Options.QueryView(config._q1, "CustomerID = '" & Replace(customerId, "'", "''") & "' and CustomerID <> '' " & ExcelExportHelper.FormatCellValue(AppConstants.MissingValues._nf, 2, config.Mode = AppConstants.StorageMode._MF, False), "", True, True)
                    Dim payment As TypedDataRow = Nothing
                    ' With at least one open invoice, the user picks from the grid. If
                    ' GetSelectedRecords returns Nothing, the stage stops with False. Only the
                    ' first selected row's InvoiceID goes into the new payment row.
                    If view.Count >= 1 Then
                        Dim openInvoices As New DataGridForm(EntryKind, TableName, title, view, BoundRecord)
                        Dim selected As TypedDataRow() = openInvoices.GetSelectedRecords(False)
                        If selected IsNot Nothing Then
                            Dim invoiceId As String = CStr(selected(0)("InvoiceID"))
                            ' LookupRecord is called with the payment column and -1. The row it
                            ' returns is filled with the chosen invoice and passed to PaymentForm.
                            payment = config.LookupRecord(config.PaymentColumn, -1)
                            payment("InvoiceID") = invoiceId
                        Else
                            Return False
                        End If
                    Else
                        AppModule.ShowMessage("There are no open invoices for this customer.", MsgBoxStyle.Information, AppModule.DefaultCaption)
                        Return False
                    End If
                    Dim paymentDialog As New PaymentForm(EntryKind, TableName, payment)
                    paymentDialog.ShowDialog()
                    IsRecordValid()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try
            Case 50
                ' Only reports that the function is unavailable, and the stage still returns True.
                ExcelExportHelper.ReportError(EntryKind, "This function is not available.")
            Case 99
                ' The flag is raised before the save and lowered after it, so CanClose does not
                ' redisplay the record in the middle of the save.
                saveInProgress = True
                ProcessSaveStage(AppConstants.ActionKind._W5)
                saveInProgress = False
        End Select
        Return True
    End Function
#End Region

#Region "Verify"

    ''' <summary>
    ''' Validates, writes and saves the form in three guarded blocks, and any exception returns
    ''' False. It returns True only when LoadRows succeeds after the row is written.
    ''' </summary>
    Friend Overrides Function CanClose() As Boolean

        Dim customerId As String
        Dim customerName As String
        Dim config As ColumnMetadataImporter
        Dim attached As Boolean
        Try
            customerId = Trim(CustomerIdTextBox.Text)
            customerName = Trim(CustomerNameTextBox.Text)
            config = ExcelExportHelper.ReportConfigs(TableName).Options
            ' IsAttached is captured here for the checks below. Later, IsAttached is read again
            ' before the row is added to its table.
            attached = IsAttached
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try
            If customerName = "" Then
                AppModule.ShowMessage("Customer Name is empty.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                CustomerNameTextBox.Focus()
                Return False
            End If

            ' The ID is required only for a row that is not attached.
            If customerId = "" And Not attached Then
                AppModule.ShowMessage("Customer ID is empty.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                CustomerIdTextBox.Focus()
                Return False
            End If

            If attached And customerId = "" Then
                ' For an attached row with an empty ID, AppendEntry is called with _c1 and the ID.
                ' A False result is reported as a duplicate ID and stops the save.
                If Not config.AppendEntry(CShort(config._c1), customerId) Then
                    AppModule.ShowMessage("Customer ID already exist.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Return False
                End If
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try
            With BoundRecord
                ' BeginEdit and EndEdit group every column change into one edit of the row.
                .BeginEdit()
                .Item("CustomerID") = customerId
                .Item("CustomerName") = customerName
                ' Category is saved as the combo's text, not its CategoryID value.
                .Item("Category") = CategoryCombo.Text
                ' Status is saved as the combo index, so it is -1 when nothing is selected.
                ' IsRecordValid shows out-of-range values the same way.
                .Item("Status") = StatusCombo.SelectedIndex
                .Item("Address") = AddressTextBox.Text
                .Item("CityState") = CityStateTextBox.Text
                .Item("Zip") = ZipTextBox.Text
                .Item("Country") = CountryTextBox.Text
                .Item("Email") = EmailTextBox.Text
                .Item("Notes") = NotesTextBox.Text
                .Item("Phone") = PhoneTextBox.Text
                ' The custom field grid is written into the row before EndEdit, so it belongs to
                ' the same edit.
                GridPopulator.SaveGridRows(TableName, BoundRecord, CustomFieldGrid)
                .EndEdit()
            End With

            If IsAttached Then
                ' An attached row is added to its table's Rows only after all its values are set.
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            ' If LoadRows returns False, the code falls through to the final Return False.
            If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                If attached Then
                    If saveInProgress = False Then
                        IsRecordValid()
                    End If
                End If
                Return True
            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Return False
    End Function
#End Region

#Region "Load"
    Private Sub CustomerForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Window bounds are saved under the same "Customer" key that Load restores from.
        ExcelExportHelper.ReportConfigs(TableName).Config.SaveWindowBounds("Customer", Me)

    End Sub
    Private Sub CustomerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        CategoryCombo.Select()
        ' The Close button's right edge lines up with the tab control's right edge, and the button
        ' is centred vertically in the bottom panel. For example, a panel 40 high and a button 24
        ' high give y = 8.
        Me.CloseButton.Location = New System.Drawing.Point(MainTabs.Left + MainTabs.Width - Me.CloseButton.Width, CInt((BottomPanel.Height - Me.CloseButton.Height) / 2))
        saveInProgress = False
        ' These stage numbers match the Select Case branches in CanApplyStage. Stage 3 is handled
        ' there but gets no button here.
        For Each stage As Integer In New Integer() {4, 99, 100, 5, 6, 8, 9, 10, 11, 20, 21, 50} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next
        ExcelExportHelper.ReportConfigs(TableName).Config.RestoreWindowBounds("Customer", Me)
        Dim config As ColumnMetadataImporter
        Try
            config = ExcelExportHelper.ReportConfigs(TableName).Options
            ' Each box's MaxLength comes from the _c1 metadata of the same column name that
            ' CanClose writes.
            CustomerIdTextBox.MaxLength = config.GetMaxLength(config._c1, "CustomerID")
            CategoryCombo.MaxLength = config.GetMaxLength(config._c1, "Category")
            CustomerNameTextBox.MaxLength = config.GetMaxLength(config._c1, "CustomerName")
            AddressTextBox.MaxLength = config.GetMaxLength(config._c1, "Address")
            CityStateTextBox.MaxLength = config.GetMaxLength(config._c1, "CityState")
            ZipTextBox.MaxLength = config.GetMaxLength(config._c1, "Zip")
            CountryTextBox.MaxLength = config.GetMaxLength(config._c1, "Country")
            EmailTextBox.MaxLength = config.GetMaxLength(config._c1, "Email")
            PhoneTextBox.MaxLength = config.GetMaxLength(config._c1, "Phone")
            NotesTextBox.MaxLength = config.GetMaxLength(config._c1, "Notes")
            config = Nothing

            ' The item order matches the stored Status integer: 0 is Active, 1 is Inactive and 2
            ' is On Hold.
            StatusCombo.Items.Clear()
            StatusCombo.Items.Insert(0, "Active")
            StatusCombo.Items.Insert(1, "Inactive")
            StatusCombo.Items.Insert(2, "On Hold")

            ' The category list is bound to the _4bA view. Category is shown and CategoryID is the
            ' value.
            CategoryCombo.DataSource = ExcelExportHelper.ReportConfigs(TableName).Options.QueryView(ExcelExportHelper.ReportConfigs(TableName).Options._4bA, "", "", True, True)
            CategoryCombo.DisplayMember = "Category"
            CategoryCombo.ValueMember = "CategoryID"
            ' Called only after the status items exist. IsRecordValid checks the stored Status
            ' against Items.Count, so an empty list would always show no selection.
            IsRecordValid()

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "Load", False)

        End Try
    End Sub
#End Region

#Region "DataGrid"
    Private Sub CustomFieldGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFieldGrid.CellEndEdit

        ' Clears any row error left by validation once the cell edit ends.
        Me.CustomFieldGrid.Rows(e.RowIndex).ErrorText = String.Empty

    End Sub
    Private Sub CustomFieldGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles CustomFieldGrid.CellValidating

        ' Cell validation is handled by GridPopulator.
        GridPopulator.ValidateCell(sender, e)

    End Sub


#End Region

#Region "Show"
    ''' <summary>
    ''' Shows BoundRecord in the controls: the same columns CanClose saves, and the custom fields.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        Dim status As Integer
        With BoundRecord
            CustomerIdTextBox.Text = CStr(.Item("CustomerID"))
            CustomerNameTextBox.Text = CStr(.Item("CustomerName"))
            CategoryCombo.Text = CStr(.Item("Category"))
            status = CInt(.Item("Status"))
            ' IIf evaluates both branches, then picks the status or -1 when the status is out of
            ' range. For example, a stored 5 with three items leaves no selection.
            StatusCombo.SelectedIndex = IIf(status >= 0 And status < StatusCombo.Items.Count, status, -1)
            AddressTextBox.Text = CStr(.Item("Address"))
            CityStateTextBox.Text = CStr(.Item("CityState"))
            ZipTextBox.Text = CStr(.Item("Zip"))
            CountryTextBox.Text = CStr(.Item("Country"))
            EmailTextBox.Text = CStr(.Item("Email"))
            NotesTextBox.Text = CStr(.Item("Notes"))
            PhoneTextBox.Text = CStr(.Item("Phone"))
        End With
        ' The custom field grid is refilled with column widths 150 and 100. The function always
        ' returns True.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, CustomFieldGrid, False, New Integer() {150, 100})
        Return True
    End Function
#End Region
End Class
