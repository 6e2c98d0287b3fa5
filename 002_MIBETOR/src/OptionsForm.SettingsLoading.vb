' Fills the options form when it loads from two stores and writes some pages back to them. The
' first store is the workbook configuration returned by
' ExcelExportHelper.ReportConfigs(_connectionKey), read through LoadValue and GetSlot(0). The
' second is the application settings in AppModule.ActiveConfig. When that configuration has no
' Options, most tabs are removed and only the database location is shown; otherwise every page is
' filled, and LoadDefaultCombos and LoadDatabaseSettings read _settings, so ApplyLoadedSettings
' must assign it before calling them. Option Compare Text makes every string comparison and Like
' match in this file case-insensitive.
Option Compare Text

Imports System.Drawing.Printing

Partial Class OptionsForm
    Inherits MainForm2

    'サブ識別名称 タブページ制御項目配置と項目初期処理
    Private Sub ApplyLoadedSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim storageType As Integer
        Dim taxType As Short
        Dim taxName1 As String, taxName2 As String
        Dim taxRate1 As Decimal, taxRate2 As Decimal
        Dim tax2AppliedTo1 As Boolean, taxIncludingShipping As Boolean
        Dim pickerFlags As String
        Dim printerIndex As Short, lastPrinterIndex As Short
        Dim activePrinter As String, savedPrinter As String, accessPath As String
        Dim formatName As String
        Dim entryIndex As Integer, lastEntryIndex As Integer

        ' The configuration is fetched once, and its Options object decides which of the two
        ' branches below runs.
        Dim config As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(_connectionKey)

        _settings = config.Options
        ' _initialized is True only while the controls are being filled and is set back to False
        ' as the method's last step.
        _initialized = True
        ' The SQL Server connection tab is kept only when the stored storage type is 3 or -1; any
        ' other value removes it before either branch runs.
        storageType = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.DatabaseType))
        If storageType <> 3 AndAlso storageType <> -1 Then
            DatabaseConnectionTabs.TabPages.Remove(DbSqlServerTabPage)
        End If

        ' With no Options the form shows a reduced view: seven tabs are removed, the database
        ' options are hidden and the backup scheduler is disabled, leaving only the connection
        ' location.
        If _settings Is Nothing Then
            Try
                With MainTabControl.TabPages
                    .Remove(TemplateTab)
                    .Remove(TaxTab)
                    .Remove(MiscTab)
                    .Remove(LookupTab)
                    .Remove(PrintTab)
                    .Remove(FormsTabPage)
                    .Remove(EmailTabPage)
                End With
                DatabaseOptionsTabs.Visible = False
                BackupSchedulerButton.Enabled = False

                ' The leading "" & makes the result a String even when LoadValue returns Nothing.
                accessPath = "" & config.LoadValue(AppConstants.SettingKey2._qCA) & My.Resources.i_A_77
                ' In _mCA mode the Access path fills both the Access box and the active database
                ' name; otherwise the server name is shown and both database name boxes are
                ' cleared, unlike LoadDatabaseSettings, which shows FilePath in either mode.
                If config.LoadValue(AppConstants.SettingKey2.DatabaseMode) = AppConstants.StorageMode._mCA Then
                    DatabaseAccessBox.Text = accessPath
                    DatabaseConnectionTabs.SelectedTab = DbAccessTabPage
                    ActiveDatabaseNameBox.Text = accessPath
                    ActiveServerNameBox.Text = ""
                Else
                    ActiveServerNameBox.Text = "" & config.LoadValue(AppConstants.SettingKey2._cL) & My.Resources.i_A_150
                    DatabaseAccessBox.Text = ""
                    DatabaseConnectionTabs.SelectedTab = DbSqlServerTabPage
                    ActiveDatabaseNameBox.Text = ""
                End If
            Catch ex As Exception
                ' An error here is reported without stopping the load, so _initialized is still
                ' reset afterwards.
                AppModule.FormatErrorMessage(_formId, ex, "", False)
            End Try
        Else
            With config
                ' Stored 0, 1 and 2 select discard, save and prompt, the same numbers
                ' ApplyTemplateSettings writes; any other value, for example 5, also shows prompt.
                Select Case .LoadValue(AppConstants.SettingKey2.ClosingAction)
                    Case 0
                        ClosingDiscardRadio.Checked = True
                    Case 1
                        ClosingSaveRadio.Checked = True
                    Case 2
                        ClosingPromptRadio.Checked = True
                    Case Else
                        ClosingPromptRadio.Checked = True
                End Select

                ' An unknown protection value shows the warning option, which is also what
                ' ApplyTemplateSettings writes when neither of the other two radios is checked.
                Select Case AppModule.ActiveConfig(AppConstants.SettingKey.WorkbookProtection)
                    Case AppConstants.CheckKeys._VN
                        ProtectionWarningRadio.Checked = True
                    Case AppConstants.CheckKeys._DaA
                        ProtectionAutoRadio.Checked = True
                    Case AppConstants.CheckKeys._SQ
                        ProtectionIgnoreRadio.Checked = True
                    Case Else
                        ProtectionWarningRadio.Checked = True
                End Select

                TemplatePasswordBox.Text = .LoadValue(AppConstants.SettingKey2.TemplatePassword)
                ' The loaded values are assigned straight to CheckState, so they are the
                ' CheckState numbers ApplyTemplateSettings stores: 0 unchecked, 1 checked, 2
                ' indeterminate.
                PromptPaymentCheck.CheckState = .LoadValue(AppConstants.SettingKey2.PromptPayment)
                ClearWorksheetCheck.CheckState = .LoadValue(AppConstants.SettingKey2.ClearWorksheet)

                AllowIncompleteLineCheck.CheckState = .LoadValue(AppConstants.SettingKey2._9y)
                ' Allowing incomplete lines forces the zero-total option on and locks it, so the
                ' stored zero-total value is not read; a later save then stores 1 for it.
                If AllowIncompleteLineCheck.CheckState = CheckState.Checked Then
                    AllowZeroLineTotalCheck.CheckState = CheckState.Checked
                    AllowZeroLineTotalCheck.Enabled = False
                Else
                    AllowZeroLineTotalCheck.CheckState = .LoadValue(AppConstants.SettingKey2.AllowZeroLineTotal)
                    AllowZeroLineTotalCheck.Enabled = True
                End If

                ' The zip option is offered only when slot 0 has a zip code cell; while it is
                ' disabled ApplyTemplateSettings skips it, so the stored setting is kept.
                If .GetSlot(0).HasZipCodeCell Then
                    ZipInSeparateCellCheck.Enabled = True
                    ZipInSeparateCellCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.ZipInSeparateCell), CheckState.Checked, CheckState.Unchecked)
                Else
                    ZipInSeparateCellCheck.Enabled = False
                    ZipInSeparateCellCheck.CheckState = CheckState.Unchecked
                End If

                UpdateCustomerCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.UpdateCustomer), CheckState.Checked, CheckState.Unchecked)
                ' These workbook flags are stored as "1" or "0"; only a value equal to 1 shows
                ' Checked.
                DisallowNegativeStockCheck.CheckState = IIf(.LoadValue(AppConstants.SettingKey2.DisallowNegativeStock) = 1, CheckState.Checked, CheckState.Unchecked)
                DefaultQuantityCheckBox.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.DefaultQuantity), CheckState.Checked, CheckState.Unchecked)
                IncludeTimeWithDateCheckBox.CheckState = IIf(.LoadValue(AppConstants.SettingKey2.IncludeTimeWithDate) = 1, CheckState.Checked, CheckState.Unchecked)
                ApplyCurrencyFormatCheckBox.CheckState = IIf(.LoadValue(AppConstants.SettingKey2.CurrencyFormat) = "", CheckState.Checked, CheckState.Unchecked)

                ' The tax outputs get known starting values before they are passed to
                ' ReadTaxSettings.
                taxName1 = ""
                taxRate1 = 0
                taxName2 = ""
                taxRate2 = 0
                .GetSlot(0).ReadTaxSettings(taxType, taxName1, taxRate1, taxName2, taxRate2, tax2AppliedTo1, taxIncludingShipping)

                ' Types 2 and 1 select their own option; any other value, including 0, selects the
                ' zero option.
                If taxType = 2 Then
                    TaxTypeTwoOption.Checked = True
                ElseIf taxType = 1 Then
                    TaxTypeOneOption.Checked = True
                Else
                    TaxTypeZeroOption.Checked = True
                End If

                ' Rates are shown as percentages: a stored 0.08D times 100D gives 8.00, because
                ' Decimal multiplication adds the scales of both operands. For any other tax type
                ' the rate and name boxes are not touched.
                If taxType = 2 Or taxType = 1 Then
                    TaxRate1Text.Text = CStr(taxRate1 * New Decimal(100))
                    TaxName1Text.Text = taxName1
                    TaxRate2Text.Text = CStr(taxRate2 * New Decimal(100))
                    TaxName2Text.Text = taxName2
                    ' IIf returns 1 or 0 as Object, which converts to Checked or Unchecked.
                    Tax2AppliedTo1Check.CheckState = IIf(tax2AppliedTo1, 1, 0)
                    TaxIncludingShippingCheck.CheckState = IIf(taxIncludingShipping, 1, 0)
                End If

                TaxRateCanBeZeroCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.TaxRateCanBeZero), CheckState.Checked, CheckState.Unchecked)

                ' Any failure in LoadDefaultCombos is ignored and loading continues.
                Try
                    LoadDefaultCombos()
                Catch ex As Exception
                End Try

                ' If LoadDatabaseSettings throws, the database tools page is not removed even in _MF mode.
                Try
                    LoadDatabaseSettings()

                    If .Options.Mode = AppConstants.StorageMode._MF Then
                        DatabaseOptionsTabs.TabPages.Remove(DatabaseToolsTab)
                    End If
                Catch ex As Exception
                    ' The message joins a resource prefix with the exception text, then loading
                    ' goes on with the lookup page.
                    AppModule.ShowMessage(My.Resources.x_A_245 & ex.Message, MsgBoxStyle.Information, AppModule.DefaultCaption)
                End Try

                ' These three flags are the ones ApplyCellLookup writes back.
                CellLookupInvoiceIdCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.LookupInvoiceId), CheckState.Checked, CheckState.Unchecked)
                CellLookupCustomerIdCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.LookupCustomerId), CheckState.Checked, CheckState.Unchecked)
                CellLookupProductIdCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.LookupProductId), CheckState.Checked, CheckState.Unchecked)

                ' The picker setting is one trimmed string whose character positions 1 to 7 each
                ' drive one check box, read with Mid.
                pickerFlags = AppModule.ActiveConfig(AppConstants.SettingKey.SheetPickerFields)
                pickerFlags = Trim(pickerFlags)
                If pickerFlags = "" Then
                    pickerFlags = ""
                End If
                OnSheetPickerBillingTargetCheck.Checked = (Mid(pickerFlags, 1, 1) = "")
                OnSheetPickerShippingAddressCheck.Checked = (Mid(pickerFlags, 2, 1) = "")
                OnSheetPickerSalesRepCheck.Checked = (Mid(pickerFlags, 3, 1) = "")
                OnSheetPickerShippingOptionCheck.Checked = (Mid(pickerFlags, 4, 1) = "")
                OnSheetPickerPaymentTermCheck.Checked = (Mid(pickerFlags, 5, 1) = "")
                OnSheetPickerProductCheck.Checked = (Mid(pickerFlags, 6, 1) = "")
                OnSheetPickerBillIdCheck.Checked = (Mid(pickerFlags, 7, 1) = "")

                PrintAutoPrintCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.AutoPrint), CheckState.Checked, CheckState.Unchecked)
                PrintAutoPrintNewInvoicesCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.AutoPrintNewInvoices), CheckState.Checked, CheckState.Unchecked)
                ' New-invoice printing can be changed only while auto print is on, and the copies
                ' box only while the print dialog is not shown.
                PrintAutoPrintNewInvoicesCheck.Enabled = (PrintAutoPrintCheck.CheckState = CheckState.Checked)
                PrintShowDialogCheck.CheckState = IIf(AppModule.ActiveConfig(AppConstants.SettingKey.PrintShowDialog), CheckState.Checked, CheckState.Unchecked)
                PrintCopiesBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.PrintCopies)
                PrintCopiesBox.Enabled = (PrintShowDialogCheck.CheckState = CheckState.Unchecked)

                ' Excel's active printer is read before the list is built, because it is the
                ' fallback choice when no usable saved printer exists.
                activePrinter = ExcelExportHelper.ExcelApplication.ActivePrinter
                PrintPrinterComboBox.Items.Clear()
                If PrinterSettings.InstalledPrinters.Count <> 0 Then
                    lastPrinterIndex = CShort(PrinterSettings.InstalledPrinters.Count - 1)
                    ' The combo lists installed printers in their installed order, from index 0 to
                    ' Count - 1.
                    For printerIndex = 0 To lastPrinterIndex
                        PrintPrinterComboBox.Items.Add(PrinterSettings.InstalledPrinters(printerIndex))
                    Next

                    savedPrinter = AppModule.ActiveConfig(AppConstants.SettingKey.PrinterName)
                    If savedPrinter <> "" Then
                        ' A saved printer that no longer passes IsPrinterInstalled is replaced by Excel's active
                        ' printer. The saved name is also cleared, so the next save does not keep
                        ' it.
                        If ExcelExportHelper.IsPrinterInstalled(savedPrinter) Then
                            PrintPrinterComboBox.Text = savedPrinter
                        Else
                            PrintPrinterComboBox.Text = ExtractEntry(activePrinter)
                            AppModule.ActiveConfig(AppConstants.SettingKey.PrinterName) = ""
                        End If
                    Else
                        PrintPrinterComboBox.Text = ExtractEntry(activePrinter)
                    End If
                Else
                    ' With no installed printers the combo is disabled and left empty, and the
                    ' saved printer name is not changed.
                    PrintPrinterComboBox.Enabled = False
                End If

                ' The extract-only options group is given the send-email group's position and
                ' size, so the two groups occupy the same area of the page.
                ExtractOnlyOptionsGroup.Location = SendEmailOptionsGroup.Location
                ExtractOnlyOptionsGroup.Size = SendEmailOptionsGroup.Size

                If AppModule.ActiveConfig(AppConstants.SettingKey.SendEmail) = True Then
                    SendEmailRadio.Checked = True
                Else
                    SendEmailRadio.Checked = False
                End If

                ' The format list comes from SupportedFormats, and the saved format name is then
                ' selected among those items.
                EmailFormatCombo.Items.AddRange(ExcelExportHelper.SupportedFormats)
                formatName = AppModule.ActiveConfig(AppConstants.SettingKey.EmailFormat)
                EmailFormatCombo.SelectedItem = formatName

                EmailSmtpServerBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.SmtpServer)
                EmailPortBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.SmtpPort)
                EmailUserNameBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.SmtpUserName)
                EmailPasswordBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.SmtpPassword)
                EmailSslCheckBox.Checked = AppModule.ActiveConfig(AppConstants.SettingKey.SmtpSsl)
                EmailFromBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.EmailFrom)
                EmailInvoiceSubjectBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.InvoiceSubject)
                EmailQuoteSubjectBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.QuoteSubject)
                AgingSubjectBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.AgingSubject)
                StatementSubjectBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.StatementSubject)
                EmailPurchaseOrderSubjectBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.PurchaseOrderSubject)
                EmailBccBox.Text = AppModule.ActiveConfig(AppConstants.SettingKey.EmailBcc)
                RequestReceiptCheckBox.Checked = AppModule.ActiveConfig(AppConstants.SettingKey.RequestReceipt)

                ' Five entries, indices 0 to 4, are built; only entry 0 is enabled, and each
                ' entry's FirstText is added as a preset item in index order, so combo item n
                ' matches _pageEntries(n).
                _pageEntries = New ConfigSection(4) {}
                _pageEntries(0).FirstText = ""
                _pageEntries(0).SecondText = ""
                _pageEntries(0).ThirdText = ""
                _pageEntries(0).IsEnabled = True

                _pageEntries(1).FirstText = My.Resources.I_A_77
                _pageEntries(1).SecondText = My.Resources.x_A_55
                _pageEntries(1).ThirdText = ""
                _pageEntries(1).IsEnabled = False

                _pageEntries(2).FirstText = ""
                _pageEntries(2).SecondText = ""
                _pageEntries(2).ThirdText = ""
                _pageEntries(2).IsEnabled = False

                _pageEntries(3).FirstText = My.Resources.x_A_58
                _pageEntries(3).SecondText = My.Resources.x_A_58
                _pageEntries(3).ThirdText = ""
                _pageEntries(3).IsEnabled = False

                _pageEntries(4).FirstText = ""
                _pageEntries(4).SecondText = ""
                _pageEntries(4).ThirdText = ""
                _pageEntries(4).IsEnabled = False

                ' UBound of the five-element array is 4, so the loop adds five items.
                lastEntryIndex = UBound(_pageEntries)
                For entryIndex = 0 To lastEntryIndex
                    EmailPresetComboBox.Items.Add(_pageEntries(entryIndex).FirstText)
                Next

                ' The extract settings use the same CheckState numbers, and the password box is
                ' usable only while protection is checked.
                RemoveInvoiceRowColCheckBox.CheckState = .LoadValue(AppConstants.SettingKey2.RemoveInvoiceRowCol)
                ExtractProtectCheckBox.CheckState = .LoadValue(AppConstants.SettingKey2.ExtractProtect)
                ExtractProtectPasswordBox.Enabled = (ExtractProtectCheckBox.CheckState = CheckState.Checked)
                ExtractProtectPasswordBox.Text = .LoadValue(AppConstants.SettingKey2.ExtractPassword)
            End With

            ' The ribbon setting lies outside the With block but is still filled only when Options
            ' exists.
            ShowInvoiceRibbonCheck.Checked = AppModule.ActiveConfig(AppConstants.SettingKey.ShowInvoiceRibbon)
        End If

        _initialized = False

    End Sub

    ''' <summary>
    ''' Maps Excel's active printer string to an installed printer name by testing each installed
    ''' name, in installed order, as a Like pattern against it; when none matches, result keeps its
    ''' initial value.
    ''' </summary>
    Private Function ExtractEntry(ByVal activePrinter As String) As String

        Dim index As Integer
        Dim result As String = ""
        Dim lastIndex As Integer = PrinterSettings.InstalledPrinters.Count - 1
        For index = 0 To lastIndex
            ' The installed name is the Like pattern, with its *, ?, # and [ characters enclosed in
            ' brackets so they match literally. Option Compare Text makes the match case-insensitive.
            If activePrinter Like EscapeLikePattern(PrinterSettings.InstalledPrinters(index)) & "" Then
                result = PrinterSettings.InstalledPrinters(index)
                ' Exit For keeps the first matching printer when several names would match.
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Escapes the characters that are special in a Like pattern: "HP#1*" becomes "HP[#]1[*]",
    ''' which matches only those literal characters. Any other character, ] included, is copied
    ''' unchanged.
    ''' </summary>
    Private Function EscapeLikePattern(ByVal text As String) As String
        Dim builder As New System.Text.StringBuilder()
        For Each ch As Char In text
            Select Case ch
                Case "["c, "?"c, "*"c, "#"c
                    builder.Append("["c).Append(ch).Append("]"c)
                Case Else
                    builder.Append(ch)
            End Select
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Saves the Template page where ApplyLoadedSettings reads it: workbook settings through
    ''' SaveValue (check states as their numbers), application settings through ActiveConfig. The
    ''' currency format box is left out: the value it is loaded against is not shown in the code.
    ''' </summary>
    Private Sub ApplyTemplateSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateApplyButton.Click
        ' A failure partway through leaves the values already written saved and skips the list
        ' window refresh.
        Try
            With ExcelExportHelper.ReportConfigs(_connectionKey)
                ' The radio-to-number mapping is the same one ApplyLoadedSettings reads back.
                If ClosingDiscardRadio.Checked Then
                    .SaveValue(AppConstants.SettingKey2.ClosingAction, "0")
                ElseIf ClosingSaveRadio.Checked Then
                    .SaveValue(AppConstants.SettingKey2.ClosingAction, "1")
                Else
                    .SaveValue(AppConstants.SettingKey2.ClosingAction, "2")
                End If

                If ProtectionAutoRadio.Checked Then
                    AppModule.ActiveConfig(AppConstants.SettingKey.WorkbookProtection) = AppConstants.CheckKeys._DaA
                ElseIf ProtectionIgnoreRadio.Checked Then
                    AppModule.ActiveConfig(AppConstants.SettingKey.WorkbookProtection) = AppConstants.CheckKeys._SQ
                Else
                    AppModule.ActiveConfig(AppConstants.SettingKey.WorkbookProtection) = AppConstants.CheckKeys._VN
                End If

                .SaveValue(AppConstants.SettingKey2.TemplatePassword, TemplatePasswordBox.Text)
                ' CInt of a CheckState gives 0, 1 or 2, which is stored as text.
                .SaveValue(AppConstants.SettingKey2.PromptPayment, CStr(CInt(PromptPaymentCheck.CheckState)))
                .SaveValue(AppConstants.SettingKey2.ClearWorksheet, CStr(CInt(ClearWorksheetCheck.CheckState)))
                .SaveValue(AppConstants.SettingKey2._9y, CStr(CInt(AllowIncompleteLineCheck.CheckState)))
                .SaveValue(AppConstants.SettingKey2.AllowZeroLineTotal, CStr(CInt(AllowZeroLineTotalCheck.CheckState)))
                ' The zip setting is written only while its check box is enabled, that is, only
                ' when slot 0 has a zip code cell.
                If ZipInSeparateCellCheck.Enabled Then
                    AppModule.ActiveConfig(AppConstants.SettingKey.ZipInSeparateCell) = ZipInSeparateCellCheck.Checked
                End If
                AppModule.ActiveConfig(AppConstants.SettingKey.UpdateCustomer) = UpdateCustomerCheck.Checked
                .SaveValue(AppConstants.SettingKey2.DisallowNegativeStock, IIf(DisallowNegativeStockCheck.Checked, "1", "0"))
                AppModule.ActiveConfig(AppConstants.SettingKey.DefaultQuantity) = DefaultQuantityCheckBox.Checked
                .SaveValue(AppConstants.SettingKey2.IncludeTimeWithDate, IIf(IncludeTimeWithDateCheckBox.Checked, "1", "0"))
            End With
            ' Open list windows are refreshed only after every value has been written.
            ExcelExportHelper.RefreshListWindows(False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the in-cell lookup choices where ApplyLoadedSettings reads them.
    ''' </summary>
    Private Sub ApplyCellLookup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CellLookupApplyButton.Click
        ' Each flag is written straight to ActiveConfig, and the list windows are then refreshed;
        ' any error is reported through FormatErrorMessage.
        Try
            AppModule.ActiveConfig(AppConstants.SettingKey.LookupInvoiceId) = CellLookupInvoiceIdCheck.Checked
            AppModule.ActiveConfig(AppConstants.SettingKey.LookupCustomerId) = CellLookupCustomerIdCheck.Checked
            AppModule.ActiveConfig(AppConstants.SettingKey.LookupProductId) = CellLookupProductIdCheck.Checked
            ExcelExportHelper.RefreshListWindows(False)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the five default combos of the Misc page with the entries of their lists and shows the
    ''' stored default of each.
    ''' </summary>
    Private Sub LoadDefaultCombos()
        ' Each combo takes its list from a column index held in _settings, so this must run only
        ' after _settings is set and not Nothing, as in the Else branch of ApplyLoadedSettings.
        FillDefaultCombo(DefaultPaymentTypeCombo, _settings.PaymentTypeColumn)
        FillDefaultCombo(DefaultShipOptionCombo, _settings.ShipOptionColumn)
        FillDefaultCombo(DefaultCustomerCategoryCombo, _settings.CustomerCategoryColumn)
        FillDefaultCombo(DefaultProductCategoryCombo, _settings.ProductCategoryColumn)
        FillDefaultCombo(DefaultSalesRepCombo, _settings.SalesRepColumn)
    End Sub

    ''' <summary>
    ''' The items are the first field of each row of the column's query view, replacing earlier
    ''' items; the text is then set to the stored default that the _settings indexer returns for the
    ''' same index.
    ''' </summary>
    Private Sub FillDefaultCombo(ByVal combo As ComboBox, ByVal tableIndex As Integer)
        combo.Items.Clear()
        For Each entry As DataRowView In _settings.QueryView(tableIndex, "", "", True, False)
            combo.Items.Add(entry(0).ToString())
        Next
        combo.Text = _settings(CShort(tableIndex))
    End Sub

    ''' <summary>
    ''' Fills the ID rules of the Database page (prefix and next value of each numbered record, and the
    ''' digit count) and the names of the database in use.
    ''' </summary>
    Private Sub LoadDatabaseSettings()
        ' Five records each fill a prefix box and a next-value box through ShowIdFormat; the digit
        ' count box shows RowCount.
        ShowIdFormat(_settings.CustomerColumn, IdFormatCustomerBox, IdValueCustomerBox)
        ShowIdFormat(_settings.ProductColumn, IdFormatProductBox, IdValueProductBox)
        ShowIdFormat(_settings.InvoiceColumn, IdFormatInvoiceBox, IdValueInvoiceBox)
        ShowIdFormat(_settings.QuoteColumn, IdFormatQuoteBox, IdValueQuoteBox)
        ShowIdFormat(_settings.PurchaseOrderColumn, IdFormatPurchaseOrderBox, IdValuePurchaseOrderBox)
        IdDigitsBox.Text = CStr(_settings.RowCount)

        ' The same mode test as the reduced view, but here the active database name shows FilePath
        ' in both modes, and the server name comes from Title.
        If _settings.Mode = AppConstants.StorageMode._mCA Then
            DatabaseAccessBox.Text = _settings.FilePath
            DatabaseConnectionTabs.SelectedTab = DbAccessTabPage
            ActiveDatabaseNameBox.Text = _settings.FilePath
            ActiveServerNameBox.Text = ""
        Else
            ActiveServerNameBox.Text = _settings.Title
            DatabaseAccessBox.Text = ""
            DatabaseConnectionTabs.SelectedTab = DbSqlServerTabPage
            ActiveDatabaseNameBox.Text = _settings.FilePath
        End If
    End Sub

    ''' <summary>
    ''' The result of TryGetRecord is not checked; the boxes show whatever value and text hold after
    ''' the call, starting from 0 and the initial text.
    ''' </summary>
    Private Sub ShowIdFormat(ByVal index As Integer, ByVal formatBox As TextBox, ByVal valueBox As TextBox)
        Dim value As Integer
        Dim text As String = ""

        _settings.TryGetRecord(index, value, text)
        formatBox.Text = text
        valueBox.Text = CStr(value)
    End Sub

    ''' <summary>
    ''' Handles the Close button and closes the form; Overloads is needed because the name matches
    ''' Form.OnClosed, whose parameters differ.
    ''' </summary>
    Private Overloads Sub OnClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

End Class
