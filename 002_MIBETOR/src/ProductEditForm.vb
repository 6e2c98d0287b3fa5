' Edits a single product row: on load it adds toolbar buttons, restores the window layout, sets
' input limits and list sources from the table's configuration, and then shows the bound row's
' values. Toolbar stages arrive at CanApplyStage, which deletes, saves, opens grid or export
' dialogs, updates the cost directly in the database or reports an error, and then defers to the
' base class. CanClose converts and checks the inputs, writes them into the bound row, adds the
' row to its table when IsAttached is true, and reloads the table rows. Option Compare Text makes
' string comparisons such as the empty-ID tests case-insensitive.
Option Compare Text

Imports System.Data.OleDb

' Product form extends the DataEditForm base class, assigning custom values as necessary
' for a Product.

Friend Class ProductEditForm

    ''' <summary>
    ''' True only while stage 8 runs ProcessSaveStage; CanClose reads it so that it does not
    ''' redisplay the row in the middle of that stage.
    ''' </summary>
    Private isStageSaving As Boolean

    ''' <summary>
    ''' The base constructor receives the _us option of the configuration looked up by formName, so
    ''' formName must be a key of ReportConfigs.
    ''' </summary>
    Friend Sub New(formId As Integer, formName As String, record As TypedDataRow)

        ' ----------------------------------------------------------------
        '
        '  Purpose:  The caller passes as params the form ID, form
        '            name, and an empty or populated datarow or nothing.
        '
        ' ------------------------------------------------------------------

        ' Call the base class form constructor
        MyBase.New(formId, formName, ExcelExportHelper.ReportConfigs(formName).Options._us, record)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Bounds are saved under the "Product" key of the configuration found by TableName, which is
    ''' the base-class table rather than the form name.
    ''' </summary>
    Private Sub ProductEditForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ExcelExportHelper.ReportConfigs(TableName).Config.SaveWindowBounds("Product", Me)

    End Sub

    ''' <summary>
    ''' The steps run in order so that the lists and length limits are in place before IsRecordValid
    ''' copies the row's values into the controls.
    ''' </summary>
    Private Sub ProductEditForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim config As ColumnMetadataImporter

        ' Set the input focus to the ProductName textbox
        ProductNameBox.Select()

        ' Align the close button with the right edge of the tab control
        CloseButton.Location = New Point(MainTabControl.Left + MainTabControl.Width - CloseButton.Width, CInt((BottomPanel.Height - CloseButton.Height) / 2))

        ' The flag is cleared before any toolbar button exists, so no save can start with it
        ' already set.
        isStageSaving = False
        ' Buttons are added for stages 8, 9, 4, 6 and 7 in that order; stages 1, 2 and 3 get no
        ' button here, but CanApplyStage still handles them.
        For Each stage As Integer In New Integer() {8, 9, 4, 6, 7} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next

        config = ExcelExportHelper.ReportConfigs(TableName).Options

        ' A failed restore is swallowed so that a missing or unreadable saved layout cannot stop
        ' the form from opening.
        Try
            ExcelExportHelper.ReportConfigs(TableName).Config.RestoreWindowBounds("", Me)
        Catch ex As Exception
        End Try

        Try

            ' Limit the input lengths to the column sizes
            With config
                ' GetMaxLength reads each limit from the column metadata, so typed text cannot
                ' exceed what the column holds.
                CategoryCombo.MaxLength = .GetMaxLength(._us, "")
                ProductIdBox.MaxLength = .GetMaxLength(._us, "")
                ProductNameBox.MaxLength = .GetMaxLength(._us, "")
            End With

            ' Product status
            StatusCombo.Items.Clear()
            ' Exactly two status items are added, and CanClose stores SelectedIndex, so each
            ' item's position (0 or 1) is the stored value.
            StatusCombo.Items.Add("")
            StatusCombo.Items.Add("")

            ' Product category
            CategoryCombo.DataSource = config.QueryView(config._TL, "", "", True, True)
            ' The members are set after DataSource, so the combo shows and returns the chosen
            ' column rather than the row object.
            CategoryCombo.DisplayMember = ""
            CategoryCombo.ValueMember = ""

            ' Called last so the row's category text is applied after the list has been bound.
            IsRecordValid()

        Catch ex As Exception
            ' Any setup failure is reported without closing, so the form still opens with whatever
            ' controls were set.
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the row's error text once editing ends, so a message left by validation does not
    ''' remain after the value is fixed.
    ''' </summary>
    Private Sub CustomFieldGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles CustomFieldGrid.CellEndEdit
        CustomFieldGrid.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub

    Private Sub CustomFieldGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles CustomFieldGrid.CellValidating
        GridPopulator.ValidateCell(sender, e)
    End Sub

    ''' <summary>
    ''' For every stage the result comes from MyBase.CanApplyStage, except the early exits of stage
    ''' 6, which return False; the outcome of the stage 8 save is not passed back.
    ''' </summary>
    Friend Overrides Function CanApplyStage(stage As Integer) As Boolean

        Dim result As Boolean
        Dim idText As String
        Dim nameText As String
        Dim costText As String
        Dim sql As String
        Dim countText As String
        Dim wasOpen As Boolean
        Dim connection As OleDbConnection
        Dim config As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(TableName).Options

        Select Case stage

            Case 1, 9

                ' Delete the product after confirmation
                Try
                    ' ID and name are read before the prompt so they appear in both the
                    ' confirmation and the failure message.
                    idText = CStr(BoundRecord(""))
                    nameText = CStr(BoundRecord(""))
                    If AppModule.ShowMessage("" & idText & "" & nameText & "", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
                        Try
                            ' Delete only marks the row; LoadRows reloads the table, and Close
                            ' runs only when the form is visible.
                            BoundRecord.Delete()
                            ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()
                            If Visible Then
                                Close()
                            End If
                        Catch ex As Exception
                            AppModule.ShowMessage("" & idText & "" & nameText & "" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                        End Try
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 2

                Try
                    ' Stage 2 saves through CanClose and refreshes list windows only if the save
                    ' succeeded; the form stays open.
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 3

                Try
                    Dim gridDialog As New DataGridForm(EntryKind, TableName, "", config._TL)
                    gridDialog.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 4

                Try
                    Dim exportDialog As New ExportForm(EntryKind, TableName, 4, BoundRecord)
                    exportDialog.ShowDialog()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 6

                ' Update the product cost in the database
                wasOpen = False
                ' Starting from Nothing lets the Finally block skip Close when a failure happens
                ' before the connection is fetched.
                connection = Nothing
                Try
                    idText = Trim(ProductIdBox.Text)
                    costText = Trim(CostBox.Text)

                    ' Checks run in this order: empty ID, non-numeric cost, then the user's
                    ' refusal. For example, " 12.5 " trims to "12.5" and passes, while "abc" stops
                    ' with False.
                    If idText = "" Then
                        AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
                        result = False
                        Return result
                    ElseIf Not IsNumeric(costText) Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        result = False
                        Return result
                    ElseIf AppModule.ShowMessage("", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.No Then
                        result = False
                        Return result
                    End If

                    connection = ExcelExportHelper.ReportConfigs(TableName).Options.Connection
                    ' The bitwise And tests the Open flag; wasOpen records whether the connection
                    ' was already open, so Finally closes only a connection opened here.
                    If (connection.State And ConnectionState.Open) <> ConnectionState.Open Then
                        Try
                            connection.Open()
                        Catch ex As Exception
                            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                            result = False
                            Return result
                        End Try
                    Else
                        wasOpen = True
                    End If

                    ' The statement is built by concatenating values formatted by FormatCellValue
                    ' from the trimmed text; it writes to the database directly and leaves the
                    ' bound row unchanged.
                    sql = "" & ExcelExportHelper.FormatCellValue(costText, 2, config.Mode = AppConstants.StorageMode._MF, False) & "" & ExcelExportHelper.FormatCellValue(idText, 0, config.Mode = AppConstants.StorageMode._MF, False)
                    ' ExecuteNonQuery returns the number of affected rows, which is shown to the
                    ' user, so 0 means no row matched the ID.
                    countText = CStr(New OleDbCommand(sql, connection).ExecuteNonQuery())

                    AppModule.ShowMessage("" & countText, MsgBoxStyle.Information, AppModule.DefaultCaption)
                    With ExcelExportHelper.ReportConfigs(TableName).Options
                        ' Clearing the _IS table's rows afterward keeps them from showing the cost
                        ' as it was before the update.
                        .ClearTableRows(._IS)
                    End With

                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                Finally
                    ' A connection that was already open is left open for other users of the
                    ' shared configuration.
                    If Not wasOpen Then
                        If connection IsNot Nothing Then
                            connection.Close()
                        End If
                    End If
                End Try

            Case 7

                ExcelExportHelper.ReportError(EntryKind, "")

            Case 8

                ' The flag brackets only the save call, so later saves through stage 2 or closing
                ' still redisplay the row.
                isStageSaving = True
                ProcessSaveStage(AppConstants.ActionKind.Save)
                isStageSaving = False

        End Select

        result = MyBase.CanApplyStage(stage)
        Return result

    End Function

    ''' <summary>
    ''' Each Exit Function returns the default False, and so does any path where LoadRows fails.
    ''' </summary>
    Friend Overrides Function CanClose() As Boolean
        '  ----------------------------------------------------------------------------
        '
        '  Purpose:   Validate the entered values, write them into the datarow and
        '             save the custom field grid rows, then reload the table rows.
        '
        ' -------------------------------------------------------------------------------

        Dim bS As Boolean = False
        Dim sProductID As String = ""
        Dim sProductName As String = ""
        Dim dPrice, dCost, dLowLimit, dStock As Decimal
        ' IsAttached is captured on entry so the checks below use its value from before the save.
        Dim bSO As Boolean = IsAttached

        Try

            ' Extract, clean and convert the field values from the form.
            dPrice = CDec(Trim(PriceBox.Text))
            ' CDec throws on empty or non-numeric text, so a blank field in any of the four boxes
            ' ends the save before any check runs.
            dCost = CDec(Trim(CostBox.Text))
            dLowLimit = CDec(Trim(LowLimitBox.Text))
            dStock = CDec(Trim(StockBox.Text))
            sProductID = Trim(ProductIdBox.Text)
            sProductName = Trim(ProductNameBox.Text)

        Catch ex As Exception

            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            bS = False
            Exit Function

        End Try

        Try

            ' Check for any improper values
            If bSO = False And Len(sProductID) < 1 Then
                ' Reached when the row is not attached and the trimmed ID is empty; when the row
                ' is attached, an empty ID goes on to AppendEntry instead.
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
                ProductIdBox.Focus()
                bS = False
                Exit Function
            ElseIf Len(sProductName) < 1 Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
                ProductNameBox.Focus()
                bS = False
                Exit Function
            ElseIf bSO And sProductID = "" Then
                ' CShort throws if RowIndex is outside the Short range; that exception lands in
                ' the Catch below.
                If Not ExcelExportHelper.ReportConfigs(TableName).Options.AppendEntry(CShort(RowIndex), sProductID) Then
                    AppModule.ShowMessage("", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
                    bS = False
                    Exit Function
                End If
            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            bS = False
            Exit Function

        End Try

        Try

            ' Assign all field values to the datarow
            With BoundRecord
                ' BeginEdit and EndEdit group the assignments and the custom-field save into one
                ' edit of the row.
                .BeginEdit()

                ' Get the values into the datarow
                .Item("ProductCategory") = CategoryCombo.Text
                ' SelectedIndex is -1 when no status has been chosen, and that value is stored as
                ' is.
                .Item("") = StatusCombo.SelectedIndex
                .Item("") = sProductID
                .Item("") = sProductName
                .Item("") = dPrice
                .Item("") = dCost
                .Item("Stock") = dStock
                .Item("") = dLowLimit
                ' CheckState is stored as its enum value: 0 unchecked, 1 checked, 2 indeterminate.
                .Item("") = IsServiceCheck.CheckState
                .Item("IsTaxable") = TaxableCheck.CheckState

                ' Save the custom field rows with the entity row
                GridPopulator.SaveGridRows(TableName, BoundRecord, CustomFieldGrid)

                .EndEdit()
            End With

            ' If insert vs. edit, add the new row to the table
            If IsAttached Then
                ' An attached row is added to its own table only after all its values are set.
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                If bSO Then
                    If Not isStageSaving Then
                        ' The row is redisplayed after saving an attached row, except while stage
                        ' 8 is saving.
                        IsRecordValid()
                    End If
                End If
                bS = True
                Return bS
            End If

        Catch ex As Exception

            AppModule.FormatErrorMessage(EntryKind, ex, "", False)

        End Try

        bS = False
        Return bS

    End Function

    ''' <summary>
    ''' Copies the category, stock, taxable flag and custom fields from the row into the controls
    ''' and always returns True; CStr and CBool throw if any of these columns holds DBNull.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        ' Shows the columns CanClose saves under a name (the others are named by hidden text),
        ' and the custom fields.
        CategoryCombo.Text = CStr(BoundRecord("ProductCategory"))
        StockBox.Text = CStr(BoundRecord("Stock"))
        TaxableCheck.Checked = CBool(BoundRecord("IsTaxable"))
        ' The custom-field grid is filled with column widths of 150 and 100.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, CustomFieldGrid, False, New Integer() {150, 100})
        Return True
    End Function

End Class
