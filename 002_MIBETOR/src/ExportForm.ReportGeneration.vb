' Runs a report export when the generate button is clicked. It turns the selected tab's date
' pickers, lists and check boxes into a filter string and hands it to a report slot from
' ExcelExportHelper.ReportConfigs for this form's connection key. Each tab sets a Step code from 1
' to 7, which picks the date column, the filter clauses and the slot. Steps 1 and 7 render one
' report per selected customer row, with optional PDF, mail and workbook output logged through a
' LogWriter; every other step renders a single report. Excel's cursor and screen updating change
' for the run and are restored in the Finally block.
Option Compare Text

Imports System.Globalization
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Partial Friend Class ExportForm
    Inherits MainForm2

    ''' <summary>
    ''' Async so the final Await on opening the log does not block the UI thread. Any exception in
    ''' the body is reported through AppModule.FormatErrorMessage instead of escaping the event
    ''' handler, and the Finally block runs even on the early Exit Sub paths.
    ''' </summary>
    Private Async Sub RunExport() Handles GenerateButton.Click

        Dim filter As String
        Dim dateColumn As String
        Dim folder As String = ""
        Dim customerIds As String
        Dim storageIsMf As Boolean
        Dim settings As CaseInsensitiveMatchers
        Dim includeTime As Boolean
        Dim rowFilter As String
        Dim rows As TypedDataRow()
        ' Hold check box CheckState values (0, 1 or 2) converted to Short, because RenderReport
        ' takes them in that form.
        Dim showDetailState As Short
        Dim optionState As Short
        Dim singleRow As Boolean
        Dim customerId As String
        ' The report slot for the current Step. It is fetched once and reused for every customer
        ' row, so every row renders into the same resolved sheet.
        Dim slot As ComInteropHelpers
        Dim savePdf As Boolean
        Dim sendMail As Boolean
        Dim saveExcel As Boolean
        Dim log As LogWriter
        Dim filePath As String
        Dim filePrefix As String
        Dim fileSuffix As String
        Dim message As String
        Dim logPath As String
        Dim lastIndex As Integer
        Dim pdfPath As String
        Dim cancelled As Boolean
        Dim extension As String
        Dim fileFormat As Integer
        Dim StartTime As Date
        Dim EndTime As Date
        ' Stays 0 if no known tab is selected. Then no Select Case branch matches and the
        ' single-report path asks for slot 0.
        Dim [Step] As Short
        Dim IsActive As Boolean

        Try

            AppModule.InvokeOnMainForm("")

            Events._cDA(CShort(AppModule.BatchSize), CUInt(AppModule.RetryCount), CUInt(AppModule.MaxRetries), AppModule.MainForm, AppConstants._bCA, AppConstants._uu)
            ' Fetched once and used for the storage mode, the IncludeTime option and releasing
            ' rendered sheets.
            settings = ExcelExportHelper.ReportConfigs(_connectionKey)

            ' Only the Sales custom-range branch can set this to True. Every other tab truncates
            ' picker values to .Date, so their filters compare whole days.
            includeTime = False
            storageIsMf = settings.Options.Mode = AppConstants.StorageMode._MF
            ' Captured before anything changes it, so the Finally block can tell whether screen
            ' updating has to be switched back on.
            IsActive = ExcelExportHelper.ExcelApplication.ScreenUpdating

            If MainTabControl.SelectedTab Is SalesTab Then

                If SalesAnnualRadio.Checked Then
                    If TxtSalesYearEnd.Checked Then
                        EndTime = TxtSalesYearEnd.Value.Date
                    Else
                        EndTime = Today.Date
                    End If
                    ' The annual range ends on the chosen or current day and starts the same day
                    ' and month a year earlier. DateAdd turns a 29 February end into a 28 February
                    ' start.
                    StartTime = DateAdd(DateInterval.Year, -1, EndTime)
                ElseIf SalesYearToDateRadio.Checked Then
                    EndTime = Today.Date
                    StartTime = Date.ParseExact(Format(EndTime.Year, "") & "", "", New CultureInfo(""))
                Else
                    ' For a custom Sales range, the IncludeTime setting decides whether the
                    ' picker's time of day is kept in both bounds.
                    includeTime = CBool(settings.LoadValue(AppConstants.SettingKey2.IncludeTime))
                    If TxtSalesDateFrom.Checked Then
                        StartTime = CDate(IIf(includeTime, TxtSalesDateFrom.Value, TxtSalesDateFrom.Value.Date))
                    Else
                        ' Date.MinValue marks an unchecked picker as no bound. The filter builder
                        ' below skips that side of the range.
                        StartTime = Date.MinValue
                    End If
                    If TxtSalesDateTo.Checked Then
                        EndTime = CDate(IIf(includeTime, TxtSalesDateTo.Value, TxtSalesDateTo.Value.Date))
                    Else
                        EndTime = Date.MinValue
                    End If
                End If

                [Step] = 2

            ElseIf MainTabControl.SelectedTab Is CustomerTab Then

                If TxtCustDateFrom.Checked Then
                    StartTime = TxtCustDateFrom.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If TxtCustDateTo.Checked Then
                    EndTime = TxtCustDateTo.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                [Step] = 3

            ElseIf MainTabControl.SelectedTab Is ProductTab Then

                If TxtProductDateFrom.Checked Then
                    StartTime = TxtProductDateFrom.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If TxtProductDateTo.Checked Then
                    EndTime = TxtProductDateTo.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                [Step] = 4

            ElseIf MainTabControl.SelectedTab Is SalesRepTab Then

                If TxtSalesRepDateFrom.Checked Then
                    StartTime = TxtSalesRepDateFrom.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If TxtSalesRepDateTo.Checked Then
                    EndTime = TxtSalesRepDateTo.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                [Step] = 5

            ElseIf MainTabControl.SelectedTab Is AgingTab Then

                If TxtAgDateFrom.Checked Then
                    StartTime = TxtAgDateFrom.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If TxtAgDateTo.Checked Then
                    EndTime = TxtAgDateTo.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                folder = Trim(TxtAgFolder.Text)

                ' Mail sends the PDF path built in the row loop, so choosing email forces PDF
                ' output on.
                If EmailAgentCheckBox.Checked Then PdfAgentCheckBox.Checked = True

                ' With more than one customer, at least one file output must be chosen. Otherwise
                ' the folder is cleared, so the next check stops the run.
                If LstAgCustomer.Items.Count > 1 Then
                    If Not PdfAgentCheckBox.Checked And Not ExcelAgentCheckBox.Checked Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        folder = ""
                    End If
                End If

                ' An empty folder stops a multi-customer run. It also stops a single-customer run
                ' that asks for Excel, with focus moved to the folder box. A single customer with
                ' no Excel output goes on and renders without saving files.
                If folder = "" Then
                    If LstAgCustomer.Items.Count > 1 Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        TxtAgFolder.Focus()
                        Exit Sub
                    ElseIf ExcelAgentCheckBox.Checked Then
                        TxtAgFolder.Focus()
                        Exit Sub
                    End If
                End If

                ' On this tab the empty-list check comes after the folder checks. An empty list
                ' with no folder and Excel ticked therefore exits without this message.
                If LstAgCustomer.Items.Count = 0 Then
                    AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Exit Sub
                End If

                If folder <> "" Then
                    ' A missing output folder is created before any file is written into it.
                    If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                        Err.Clear()
                        My.Computer.FileSystem.CreateDirectory(folder)
                        If Err.Number <> 0 Then
                            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                            Exit Sub
                        End If
                    End If
                    If Strings.Right(folder, 1) <> "" Then folder &= ""
                End If

                [Step] = 7

            ElseIf MainTabControl.SelectedTab Is TpCustomerStatement Then

                If DateFromPicker.Checked Then
                    StartTime = DateFromPicker.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If DateToPicker.Checked Then
                    EndTime = DateToPicker.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                folder = Trim(FolderTextBox.Text)

                If EmailCustomerCheckBox.Checked Then PdfCustomerCheckBox.Checked = True

                ' Unlike the aging tab, the statement tab rejects an empty customer list before it
                ' checks the folder.
                If CustomerList.Items.Count = 0 Then
                    AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Exit Sub
                End If

                If CustomerList.Items.Count > 1 Then
                    If Not PdfCustomerCheckBox.Checked And Not ExcelCustomerCheckBox.Checked Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        folder = ""
                    End If
                End If

                If folder = "" Then
                    If CustomerList.Items.Count > 1 Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        FolderTextBox.Focus()
                        Exit Sub
                    ElseIf ExcelCustomerCheckBox.Checked Then
                        FolderTextBox.Focus()
                        Exit Sub
                    End If
                End If

                If folder <> "" Then
                    If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                        Err.Clear()
                        My.Computer.FileSystem.CreateDirectory(folder)
                        If Err.Number <> 0 Then
                            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                            Exit Sub
                        End If
                    End If
                    If Strings.Right(folder, 1) <> "" Then folder &= ""
                End If

                [Step] = 1

            ElseIf MainTabControl.SelectedTab Is PaymentTab Then

                If TxtPaymentDateFrom.Checked Then
                    StartTime = TxtPaymentDateFrom.Value.Date
                Else
                    StartTime = Date.MinValue
                End If
                If TxtPaymentDateTo.Checked Then
                    EndTime = TxtPaymentDateTo.Value.Date
                Else
                    EndTime = Date.MinValue
                End If

                [Step] = 6

            End If

            ' Runs after every tab branch, so both bounds are final before they are formatted into
            ' the filter.
            OrderDates(StartTime, EndTime)

            filter = ""

            ' The payment step (6) is the only one that filters on a different date column.
            If [Step] <> 6 Then
                dateColumn = ""
            Else
                dateColumn = ""
            End If

            ' Both bounds give a two-sided clause and one bound gives a one-sided clause. With
            ' neither, the filter stays empty and the emptiness checks below skip the wrapping.
            If StartTime <> Date.MinValue And EndTime <> Date.MinValue Then
                ' FormatCellValue gets the storage mode and includeTime, so the same date is
                ' written differently for each storage mode and keeps its time only for a custom
                ' Sales range.
                filter = dateColumn & "" & ExcelExportHelper.FormatCellValue(StartTime, 1, storageIsMf, includeTime) & "" & ExcelExportHelper.FormatCellValue(EndTime, 1, storageIsMf, includeTime)
            ElseIf StartTime <> Date.MinValue Then
                filter = dateColumn & "" & ExcelExportHelper.FormatCellValue(StartTime, 1, storageIsMf, includeTime)
            ElseIf EndTime <> Date.MinValue Then
                filter = dateColumn & "" & ExcelExportHelper.FormatCellValue(EndTime, 1, storageIsMf, includeTime)
            End If

            If filter <> "" Then filter = "" & filter & ""

            ' The payment step gets a different prefix. Every other step has the literal 2
            ' concatenated ahead of the date clause.
            If [Step] = 6 Then
                filter = "" & filter
            Else
                filter = "" & 2 & filter
            End If

            Select Case [Step]

                ' Adds nothing here. The statement loop replaces the filter for each row.
                Case 1

                Case 2
                    ' The Sales wrapper depends on the storage mode. An empty filter still yields
                    ' the base text in both branches.
                    If storageIsMf Then
                        filter = CStr("" & IIf(filter = "", "", "" & filter))
                    Else
                        filter = CStr("" & IIf(filter = "", "", "" & filter))
                    End If

                Case 3
                    ' The list's Tag holds the selected rows. JoinColumnValues joins one column of
                    ' them into the clause, and with no Tag the customer clause is left out.
                    If LstCustomer.Tag IsNot Nothing Then
                        customerIds = JoinColumnValues(CType(LstCustomer.Tag, TypedDataRow()), "")
                        If filter <> "" Then filter = "" & filter & ""
                        filter = filter & "" & customerIds & ""
                    End If
                    filter = CStr("" & IIf(filter = "", "", "" & filter))

                Case 4
                    ' A product selection takes precedence. The two exclusion check boxes only add
                    ' clauses when no product is listed.
                    If LstProduct.Items.Count > 0 Then
                        If filter <> "" Then filter = "" & filter & ""
                        filter = filter & "" & JoinColumnValues(CType(LstProduct.Tag, TypedDataRow()), "") & ""
                    Else
                        If ExcludeEmptyIdCheck.CheckState = CheckState.Checked Then
                            If filter <> "" Then filter = "" & filter & ""
                            filter = filter & "" & ExcelExportHelper.WorksheetPrefix & ""
                        End If
                        If ExcludeEmptyDescriptionCheck.CheckState = CheckState.Checked Then
                            If filter <> "" Then filter = "" & filter & ""
                            filter = filter & "" & ExcelExportHelper.FileNamePattern & ""
                        End If
                    End If
                    If filter <> "" Then filter = "" & filter & ""
                    filter = filter & ""
                    filter = CStr("" & IIf(filter = "", "", "" & filter))
                    filter = "" & filter

                Case 5
                    If LstSalesRep.Items.Count > 0 Then
                        If filter <> "" Then filter = "" & filter & ""
                        filter = filter & "" & JoinColumnValues(CType(LstSalesRep.Tag, TypedDataRow()), "") & ""
                    End If
                    filter = CStr("" & IIf(filter = "", "", "" & filter))

                Case 6
                    If LstPayment.Items.Count > 0 Then
                        If filter <> "" Then filter = "" & filter & ""
                        filter = filter & "" & JoinColumnValues(CType(LstPayment.Tag, TypedDataRow()), "") & ""
                    End If
                    ' Excluding credits compares against the trimmed AppModule.CommandSuffix,
                    ' formatted in text mode 0 without time.
                    If ChkPaymentExcludeCredit.CheckState = CheckState.Checked Then
                        If filter <> "" Then filter = "" & filter & ""
                        filter = filter & "" & ExcelExportHelper.FormatCellValue(Trim(AppModule.CommandSuffix), 0, storageIsMf, False) & ""
                    End If
                    filter = "" & filter

            End Select

            ' The wait cursor is reset to the default in the Finally block.
            ExcelExportHelper.ExcelApplication.Cursor = XlMousePointer.xlWait

            ' Screen updating is switched off only if it was on. The Finally block then restores
            ' just what was changed here.
            If IsActive Then ExcelExportHelper.ExcelApplication.ScreenUpdating = False

            If [Step] = 7 OrElse [Step] = 1 Then

                fileSuffix = ""

                If [Step] = 7 Then
                    showDetailState = CShort(ChkAgShowPaymentDetail.CheckState)
                    optionState = CShort(ChkAgPendingOnly.CheckState)
                    rows = CType(LstAgCustomer.Tag, TypedDataRow())
                    sendMail = EmailAgentCheckBox.Checked
                    saveExcel = ExcelAgentCheckBox.Checked
                    savePdf = PdfAgentCheckBox.Checked
                    filePrefix = ""
                Else
                    showDetailState = CShort(ShowPaymentInternalIdCheckBox.CheckState)
                    optionState = CShort(CalculateBalanceForwardCheckBox.CheckState)
                    rows = CType(CustomerList.Tag, TypedDataRow())
                    sendMail = EmailCustomerCheckBox.Checked
                    saveExcel = ExcelCustomerCheckBox.Checked
                    savePdf = PdfCustomerCheckBox.Checked
                    filePrefix = ""
                End If

                ' True for zero or one row. RenderReport receives it and can treat a lone customer
                ' differently.
                singleRow = rows.Length <= 1

                slot = ExcelExportHelper.ReportConfigs(_connectionKey).GetSlot([Step])
                ' One log per run, placed in the output folder with the tab's file prefix.
                log = New LogWriter(_ownerId, folder, filePrefix)
                ' Upper bound of the rows. The empty-list checks above exit before this point, so
                ' normally at least one row exists.
                lastIndex = UBound(rows)

                For rowIndex As Integer = 0 To lastIndex

                    ' Reset from the shared filter on each pass, so one customer's clauses never
                    ' carry into the next row.
                    rowFilter = filter

                    customerId = CStr(rows(rowIndex)(""))
                    fileSuffix = BuildFilePath(CStr(rows(rowIndex)("")))

                    ' The header combines the 1-based position, the total count, the customer id
                    ' and another column. For example, the third of ten rows gives position 3 and
                    ' count 10.
                    log.SetHeader(CStr(CStr(rowIndex + 1) & "" & rows.Length & "" & customerId & "" & rows(rowIndex)("")))
                    log.LogMessage("")

                    If [Step] = 7 Then
                        If rowFilter <> "" Then rowFilter = "" & rowFilter & ""
                        rowFilter = rowFilter & "" & ExcelExportHelper.FormatCellValue(customerId, 0, storageIsMf, False) & ""
                        If rowFilter <> "" Then rowFilter = "" & rowFilter & ""
                        ' The aging filter ends with 2 when pending-only is unchecked and with 0
                        ' when it is checked or indeterminate.
                        If ChkAgPendingOnly.CheckState = CheckState.Unchecked Then
                            rowFilter = rowFilter & "" & 2
                        Else
                            rowFilter = rowFilter & "" & 0
                        End If
                        rowFilter = CStr("" & IIf(rowFilter = "", "", "" & rowFilter))
                    Else
                        ' Statements pass an empty filter. The slot gets the dates, customer id
                        ' and check states as separate arguments.
                        rowFilter = ""
                    End If

                    ' A failed render is only logged. The loop moves on to the next customer
                    ' without writing any output.
                    If slot.RenderReport(rowFilter, StartTime, EndTime, customerId, showDetailState, singleRow, optionState) Then

                        If folder <> "" Then

                            ' The base path shared by the PDF and the workbook. Each output is
                            ' passed through BuildUniqueFileName with its own extension argument.
                            filePath = CStr(folder & filePrefix & "" & customerId & IIf(fileSuffix = "", "", "") & fileSuffix)
                            ' Computed whenever a folder is set, even without PDF output, because
                            ' mailing passes this path on.
                            pdfPath = ExcelExportHelper.BuildUniqueFileName(filePath, "")

                            If savePdf Then
                                log.LogMessage("")
                                slot.ResolvedSheet.ExportAsFixedFormat(XlFixedFormatType.xlTypePDF, pdfPath)
                            End If

                            If sendMail Then
                                cancelled = False
                                log.LogMessage("")
                                ' ProcessDataRow can set cancelled. That exits the whole run at
                                ' once, skipping the remaining rows, the final sheet release and
                                ' the summary message, although the Finally block still runs.
                                ReportExporter.ProcessDataRow(_ownerId, log, pdfPath, [Step], slot.ResolvedSheet, rows(rowIndex), cancelled)
                                If cancelled Then Exit Sub
                            End If

                            If saveExcel Then
                                log.LogMessage("")
                                ' The SaveAs file-format code and its extension are chosen by
                                ' whether AppModule.TimeoutSeconds is below 12.
                                If AppModule.TimeoutSeconds < 12 Then
                                    extension = ""
                                    fileFormat = 56
                                Else
                                    extension = ""
                                    fileFormat = 51
                                End If
                                ' PrepareWorksheet returns a sheet whose parent workbook is saved,
                                ' closed and disposed for each row. This way the workbook COM
                                ' proxies do not pile up across the loop.
                                Dim sheet As Worksheet = ExcelExportHelper.ReportConfigs(_connectionKey).GetSlot([Step]).PrepareWorksheet(True, True, True)
                                sheet.SaveAs(ExcelExportHelper.BuildUniqueFileName(filePath, extension), fileFormat)
                                Dim book As Workbook = CType(sheet.Parent, Workbook)
                                book.Close()
                                book.DisposeChildInstances()
                                book.Dispose()
                            End If

                            log.LogMessage("")

                        Else

                            ' Without an output folder, the rendered sheet is released right after
                            ' each row.
                            settings.ReleaseSheet(slot.ResolvedSheet)

                        End If

                    Else

                        log.LogMessage("")

                    End If

                Next

                ' Releases the sheet left by the last rendered row once the loop ends.
                settings.ReleaseSheet(slot.ResolvedSheet)

                logPath = log.GetFilePath()
                message = "" & folder

                ' Multi-row runs that produced a log add a note about it to the message, and the
                ' log is opened after the message.
                If rows.Length > 1 And logPath <> "" Then message &= ""

                ' The summary is shown only when files were actually written to a folder.
                If folder <> "" And (saveExcel Or savePdf) Then
                    AppModule.ShowMessage(message, MsgBoxStyle.Information, AppModule.DefaultCaption)
                End If

                If rows.Length > 1 And logPath <> "" Then
                    Await AppModule.LaunchProcessAsync(logPath)
                End If

            Else

                ' Single-report steps pass the built filter, the dates, an empty customer id, zero
                ' check states and singleRow True. On failure, the step's sheet is released.
                If Not ExcelExportHelper.ReportConfigs(_connectionKey).GetSlot([Step]).RenderReport(filter, StartTime, EndTime, "", 0, True, 0) Then
                    ExcelExportHelper.ReportConfigs(_connectionKey).ReleaseSheet([Step])
                End If

            End If

        Catch ex As Exception

            AppModule.FormatErrorMessage(0, ex, "", False)

        Finally

            ' Cleanup order: notify the main form, close open windows, clean up slot 0, reset the
            ' cursor, then turn screen updating back on only if it differs from its value at the
            ' start.
            AppModule.InvokeOnMainForm("")
            ExcelExportHelper.CloseOpenWindows(_ownerId, _connectionKey, True)
            ExcelExportHelper.ReportConfigs(_connectionKey).GetSlot(0).CleanUpAfterExport()
            ExcelExportHelper.ExcelApplication.Cursor = XlMousePointer.xlDefault
            If IsActive <> ExcelExportHelper.ExcelApplication.ScreenUpdating Then
                ExcelExportHelper.ExcelApplication.ScreenUpdating = True
            End If

        End Try

    End Sub

End Class
