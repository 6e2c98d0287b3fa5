' Holds the selection-list, folder and start-up handlers of the export form. Each Select button
' opens a DataGridForm over a DataView from the connection's report options, merges the picked
' rows into the TypedDataRow array kept in the list box's Tag, and rebuilds the list's Items from
' that array. Tag holds the rows and Items only shows text, so the two must be kept in step. The
' Clear buttons empty the Items and re-enable the exclusion check boxes that a selection turns
' off. On load, the form sets defaults, opens the tab that matches _filterMode, and removes tabs
' whose report slot has no resolved sheet.
Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions

Partial Friend Class ExportForm
    Inherits MainForm2

    ''' <summary>
    ''' Appends to existingRows each new row whose keyColumn value matches no existing row, and
    ''' keeps the order of both. If either array is Nothing, the other is returned as it is. New
    ''' rows are checked only against existing rows, so two equal keys inside newRows are both
    ''' added. String keys use text comparison, because Option Compare Text is set. Each new row is
    ''' compared with every existing row.
    ''' </summary>
    Private Function MergeRows(ByVal newRows As TypedDataRow(), ByVal existingRows As TypedDataRow(), ByVal keyColumn As String) As TypedDataRow()
        Dim result As TypedDataRow()
        Dim newIndex, existingIndex As Integer
        Dim found As Boolean
        Dim indexes As String()
        Dim newIndexList As String = ""

        If newRows Is Nothing Then
            result = existingRows
        ElseIf existingRows Is Nothing Then
            result = newRows
        Else
            ' Records the positions of unmatched new rows as text in newIndexList, which is split
            ' again below.
            For newIndex = 0 To UBound(newRows)
                found = False
                For existingIndex = 0 To UBound(existingRows)
                    If newRows(newIndex)(keyColumn) = existingRows(existingIndex)(keyColumn) Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    newIndexList = newIndexList & IIf(newIndexList = "", "", "") & Trim(CStr(newIndex))
                End If
            Next

            If newIndexList <> "" Then
                indexes = Split(newIndexList, "", -1, CompareMethod.Text)
                ' Example: if existingRows has 3 rows (UBound 2) and indexes has 2 entries, the
                ' array grows to UBound 4, and the new rows go into slots 3 and 4.
                newIndex = UBound(existingRows)
                ' ReDim Preserve makes a new array, which is bound to the local parameter only.
                ' The caller sees the merged rows only through the return value.
                ReDim Preserve existingRows(newIndex + indexes.Length)
                For existingIndex = 0 To UBound(indexes)
                    existingRows(newIndex + existingIndex + 1) = newRows(CInt(Trim(indexes(existingIndex))))
                Next
            End If
            result = existingRows
        End If

        Return result
    End Function

    ''' <summary>
    ''' Builds one string from a column across all rows. The type check uses only the first row, so
    ''' every row is treated the same way. rows must hold at least one row, because rows(0) is read
    ''' before any loop.
    ''' </summary>
    Private Function JoinColumnValues(ByVal rows As TypedDataRow(), ByVal columnName As String) As String
        Dim stringIndex, valueIndex As Integer
        Dim result As String = ""

        ' String values are wrapped on both sides. Other values are converted with CStr.
        If TypeOf rows(0)(columnName) Is String Then
            For stringIndex = 0 To UBound(rows)
                result = result & IIf(result = "", "", "") & "" & rows(stringIndex)(columnName) & ""
            Next
        Else
            For valueIndex = 0 To UBound(rows)
                result = result & IIf(result = "", "", "") & CStr(rows(valueIndex)(columnName))
            Next
        End If

        result = "" & result & ""
        Return result
    End Function

    ''' <summary>
    ''' Clears the customer selection completely: the shown text, the stored rows in Tag, and
    ''' _lastRow. Any exception is passed to FormatErrorMessage instead of being thrown.
    ''' </summary>
    Private Sub SaveCurrentRecord(ByVal sender As Object, ByVal e As EventArgs) Handles CustomerClearButton.Click
        Try
            _lastRow = Nothing
            LstCustomer.Items.Clear()
            LstCustomer.Tag = Nothing
        Catch ex As Exception
            AppModule.FormatErrorMessage(_ownerId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Errors from LoadReportData are reported through FormatErrorMessage, just as in the customer
    ''' Clear handler.
    ''' </summary>
    Private Sub RefreshTable(ByVal sender As Object, ByVal e As EventArgs) Handles CustomerSelectButton.Click
        Try
            LoadReportData(3)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_ownerId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the two product exclusion check boxes that LoadGridRows disables while products
    ''' are listed.
    ''' </summary>
    Private Sub DisableEditing(ByVal sender As Object, ByVal e As EventArgs) Handles ProductClearButton.Click
        LstProduct.Items.Clear()
        ExcludeEmptyIdCheck.Enabled = True
        ExcludeEmptyDescriptionCheck.Enabled = True
    End Sub

    ''' <summary>
    ''' The grid result is merged with the rows already in LstProduct.Tag, so repeated selections
    ''' add to the list and do not replace it. Items are rebuilt from the whole merged array, which
    ''' stops displayed entries from being repeated.
    ''' </summary>
    Private Sub LoadGridRows(ByVal sender As Object, ByVal e As EventArgs) Handles ProductSelectButton.Click
        Dim selected As Object()
        Dim i As Integer
        Dim view As DataView = ExcelExportHelper.ReportConfigs(_connectionKey).Options.GetDataTable("" & CStr(0) & "", "").DefaultView
        Dim grid As New DataGridForm(_ownerId, _connectionKey, "", view, Nothing)

        selected = grid.GetSelectedRecords(True)
        ' Nothing means no selection was returned, and the list and check boxes stay unchanged.
        If selected IsNot Nothing Then
            If IsArray(selected) Then
                selected = MergeRows(CType(selected, TypedDataRow()), CType(LstProduct.Tag, TypedDataRow()), "")
                LstProduct.Items.Clear()
                LstProduct.Tag = selected
                For i = 0 To UBound(selected)
                    LstProduct.Items.Add(selected(i).Item("") & "" & selected(i).Item(""))
                Next
                ' The exclusion options are turned off once explicit products are chosen.
                ' DisableEditing turns them back on.
                ExcludeEmptyIdCheck.Enabled = False
                ExcludeEmptyDescriptionCheck.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-enables the payment exclusion check box that LoadSelectionList turns off.
    ''' </summary>
    Private Sub EnableSearch(ByVal sender As Object, ByVal e As EventArgs) Handles CmdPrPaymentTypeClear.Click
        LstPayment.Items.Clear()
        ChkPaymentExcludeCredit.Enabled = True
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the product selection: merge with the rows in Tag, store the
    ''' result, and rebuild Items. Each entry shows a single column.
    ''' </summary>
    Private Sub LoadSelectionList(ByVal sender As Object, ByVal e As EventArgs) Handles CmdPrPaymentTypeSelect.Click
        Dim i As Integer
        Dim selected As Object()
        Dim view As DataView = ExcelExportHelper.ReportConfigs(_connectionKey).Options.GetDataTable("", "").DefaultView
        Dim grid As New DataGridForm(_ownerId, _connectionKey, "", view, Nothing)

        selected = grid.GetSelectedRecords(True)
        If selected IsNot Nothing Then
            If IsArray(selected) Then
                selected = MergeRows(CType(selected, TypedDataRow()), CType(LstPayment.Tag, TypedDataRow()), "")
                LstPayment.Tag = selected
                LstPayment.Items.Clear()
                For i = 0 To UBound(selected)
                    LstPayment.Items.Add(selected(i).Item(""))
                Next
                ChkPaymentExcludeCredit.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the shown sales rep entries.
    ''' </summary>
    Private Sub ClearSearchResults(ByVal sender As Object, ByVal e As EventArgs) Handles SalesRepClearButton.Click
        LstSalesRep.Items.Clear()
    End Sub

    ''' <summary>
    ''' Follows the same merge-and-rebuild steps for sales reps. No check box state changes here.
    ''' </summary>
    Private Sub LoadPanelItems(ByVal sender As Object, ByVal e As EventArgs) Handles SalesRepSelectButton.Click
        Dim i As Integer
        Dim selected As Object()
        Dim view As DataView = ExcelExportHelper.ReportConfigs(_connectionKey).Options.GetDataTable("", "").DefaultView
        Dim grid As New DataGridForm(_ownerId, _connectionKey, "", view, Nothing)

        selected = grid.GetSelectedRecords(True)
        If selected IsNot Nothing Then
            If IsArray(selected) Then
                selected = MergeRows(CType(selected, TypedDataRow()), CType(LstSalesRep.Tag, TypedDataRow()), "")
                LstSalesRep.Tag = selected
                LstSalesRep.Items.Clear()
                For i = 0 To UBound(selected)
                    LstSalesRep.Items.Add(selected(i).Item(""))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the form's references to its cached rows when the form closes.
    ''' </summary>
    Private Sub ReleaseRowsOnClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        _currentRow = Nothing
        _customerFilter = Nothing
        _currentItem = Nothing
        _lastRow = Nothing
        _draftRow = Nothing
        Events = Nothing
    End Sub

    Private Sub ApplyFormDefaults(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim row As TypedDataRow

        ' Sets _retryCounts to one element holding zero each time the form loads.
        ReDim _retryCounts(0)
        _retryCounts(0) = 0
        ' Each date-range label and picker gets the same Top as its annual counterpart, so both
        ' sets sit on the same rows.
        LblSalesYearToDate.Top = SalesAnnualLabel1.Top
        LblSalesDateRange1.Top = SalesAnnualLabel1.Top
        SalesDateFromLabel.Top = SalesAnnualLabel2.Top
        SalesDateToLabel.Top = SalesAnnualLabel2.Top
        TxtSalesDateFrom.Top = TxtSalesYearEnd.Top
        TxtSalesDateTo.Top = TxtSalesYearEnd.Top
        SalesAnnualRadio.Checked = True

        With ChkPaymentExcludeCredit
            .Text = "" & AppModule.CommandSuffix
            .CheckState = CheckState.Checked
        End With
        ShowPaymentInternalIdCheckBox.CheckState = CheckState.Unchecked
        CalculateBalanceForwardCheckBox.CheckState = CheckState.Checked
        TxtAgFolder.Text = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.AgingExportFolder))
        FolderTextBox.Text = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.ExportFolder))

        ' Opens the tab for _filterMode. If that tab's list Tag already holds rows, only the first
        ' row is shown in the list.
        Select Case _filterMode
            ' -1 and 2 both open the sales tab.
            Case -1, 2
                MainTabControl.SelectedTab = SalesTab
            Case 1
                MainTabControl.SelectedTab = TpCustomerStatement
                If CustomerList.Tag IsNot Nothing Then
                    row = CType(CustomerList.Tag(0), TypedDataRow)
                    CustomerList.Items.Add(row("") & "" & row(""))
                End If
            Case 3
                MainTabControl.SelectedTab = CustomerTab
                If LstCustomer.Tag IsNot Nothing Then
                    row = CType(LstCustomer.Tag(0), TypedDataRow)
                    LstCustomer.Items.Add(row("") & "" & row(""))
                End If
            Case 4
                MainTabControl.SelectedTab = ProductTab
                If LstProduct.Tag IsNot Nothing Then
                    row = CType(LstProduct.Tag(0), TypedDataRow)
                    LstProduct.Items.Add(row("") & "" & row(""))
                End If
            Case 5
                MainTabControl.SelectedTab = SalesRepTab
                If LstSalesRep.Tag IsNot Nothing Then
                    row = CType(LstSalesRep.Tag(0), TypedDataRow)
                    LstSalesRep.Items.Add(row(""))
                End If
            Case 6
                MainTabControl.SelectedTab = PaymentTab
                If LstPayment.Tag IsNot Nothing Then
                    row = CType(LstPayment.Tag(0), TypedDataRow)
                    LstPayment.Items.Add(row(""))
                End If
            Case 9
                MainTabControl.SelectedTab = AgingTab
                If LstAgCustomer.Tag IsNot Nothing Then
                    row = CType(LstAgCustomer.Tag(0), TypedDataRow)
                    LstAgCustomer.Items.Add(row("") & "" & row(""))
                End If
        End Select

        ' Clears the Checked state of every date control, so no date limit is active until the
        ' user sets one.
        TxtSalesYearEnd.Checked = False
        TxtSalesDateFrom.Checked = False
        TxtSalesDateTo.Checked = False
        TxtCustDateFrom.Checked = False
        TxtCustDateTo.Checked = False
        TxtProductDateFrom.Checked = False
        TxtProductDateTo.Checked = False
        TxtSalesRepDateFrom.Checked = False
        TxtSalesRepDateTo.Checked = False
        DateFromPicker.Checked = False
        DateToPicker.Checked = False
        TxtAgDateFrom.Checked = False
        TxtAgDateTo.Checked = False
        TxtPaymentDateFrom.Checked = False
        TxtPaymentDateTo.Checked = False

        ' A tab is removed when its slot's ResolvedSheet is Nothing. The slot numbers are the
        ' report steps of RunExport (aging is step 7).
        Dim matchers As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(_connectionKey)
        ' This check runs after the Select Case, so a tab chosen above can still be removed here.
        If matchers.GetSlot(7).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(AgingTab)
        End If
        If matchers.GetSlot(3).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(CustomerTab)
        End If
        If matchers.GetSlot(1).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(TpCustomerStatement)
        End If
        If matchers.GetSlot(6).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(PaymentTab)
        End If
        If matchers.GetSlot(4).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(ProductTab)
        End If
        If matchers.GetSlot(2).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(SalesTab)
        End If
        If matchers.GetSlot(5).ResolvedSheet Is Nothing Then
            MainTabControl.TabPages.Remove(SalesRepTab)
        End If
    End Sub

    ''' <summary>
    ''' Shared by both Save To buttons. The sender decides which text box and which setting key get
    ''' the chosen folder.
    ''' </summary>
    Private Sub BrowseForFolder(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToButton.Click, CmdAgSaveTo.Click
        Dim target As TextBox

        If sender Is CmdAgSaveTo Then
            target = TxtAgFolder
        Else
            target = FolderTextBox
        End If

        Dim dialog As New FolderBrowserDialog()
        With dialog
            ' The dialog always opens at the ExportFolder setting. The chosen path is saved under
            ' the setting the target box is loaded from.
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.ExportFolder))
            .Description = ""
            If .ShowDialog() = DialogResult.OK Then
                target.Text = .SelectedPath
                ' IIf picks AgingExportFolder for the aging box and ExportFolder for the other
                ' box, which matches how ApplyFormDefaults loads each one.
                AppModule.ActiveConfig(IIf(target Is TxtAgFolder, AppConstants.SettingKey.AgingExportFolder, AppConstants.SettingKey.ExportFolder)) = .SelectedPath
            End If
        End With
        ' The dialog is disposed after use, whether or not a folder was picked.
        dialog.Dispose()
    End Sub

    ''' <summary>
    ''' Collects every character that Path reports as invalid in file names or paths, then escapes
    ''' them with Regex.Escape so they can be placed in a pattern. Only the filtered name is
    ''' returned. No folder is joined to it.
    ''' </summary>
    Private Function BuildFilePath(ByVal fileName As String) As String
        Dim invalidChars As String = New String(Path.GetInvalidFileNameChars()) & New String(Path.GetInvalidPathChars())
        fileName = New Regex(String.Format("", Regex.Escape(invalidChars))).Replace(fileName, "")
        Return fileName
    End Function

    ''' <summary>
    ''' Closing the form raises FormClosing, which runs ReleaseRowsOnClosing.
    ''' </summary>
    Private Sub ShowForm(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets AppModule.ActiveConfig to Nothing. This affects every member in this file that reads
    ''' ActiveConfig, including ApplyFormDefaults and BrowseForFolder.
    ''' </summary>
    Private Sub ResetSettingsCache()
        AppModule.ActiveConfig = Nothing
    End Sub

End Class
