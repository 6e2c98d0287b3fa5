' Partial OptionsForm code that drives the e-mail and output settings page: it toggles panels,
' fills server fields from presets, writes the boxes into AppModule.ActiveConfig and the report
' config store, sends a test mail and rebuilds a column-selection string. Most handlers read the
' current control values directly and save them on the spot, with no staging copy. Errors from
' help, recalculation and test mail go to AppModule.FormatErrorMessage with _formId. Option
' Compare Text makes the string tests here ignore case.
Option Compare Text

Imports System.Math
Imports System.IO
Imports System.IO.Compression


Partial Friend Class OptionsForm
    Inherits MainForm2


    'Nastavenia
    Private Sub ShowPanels(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendEmailRadio.CheckedChanged, ExtractOnlyRadio.CheckedChanged
        ' Each group's visibility follows its own radio, so both handlers share one body and
        ' re-evaluate both groups on any change.
        ExtractOnlyOptionsGroup.Visible = ExtractOnlyRadio.Checked
        SendEmailOptionsGroup.Visible = SendEmailRadio.Checked
    End Sub

    Private Sub CopyRowValues(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailPresetComboBox.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is chosen; the upper bound check keeps the index inside
        ' _pageEntries before the server, port and SSL fields are overwritten from that entry.
        If EmailPresetComboBox.SelectedIndex >= 0 And UBound(_pageEntries) >= EmailPresetComboBox.SelectedIndex Then
            EmailSmtpServerBox.Text = _pageEntries(EmailPresetComboBox.SelectedIndex).SecondText
            EmailPortBox.Text = _pageEntries(EmailPresetComboBox.SelectedIndex).ThirdText
            EmailSslCheckBox.Checked = _pageEntries(EmailPresetComboBox.SelectedIndex).IsEnabled
        End If
    End Sub


    ''' <summary>
    ''' Whichever of the listed tabs is selected, ReportError is called with _formId; an exception
    ''' from it is shown through FormatErrorMessage instead of escaping the click handler.
    ''' </summary>
    Private Sub RunWithErrorLogging(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Try
            If MainTabControl.SelectedTab Is TemplateTab Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is FormsTabPage Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is EmailTabPage Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is TaxTab Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is MiscTab Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is DatabaseTab Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is LookupTab Then
                ExcelExportHelper.ReportError(_formId, "")
            ElseIf MainTabControl.SelectedTab Is PrintTab Then
                ExcelExportHelper.ReportError(_formId, "")
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try
    End Sub

    Private Function ValidateRequiredField(ByVal textBox As TextBox, ByVal fieldName As String) As Boolean
        ' Whitespace-only text counts as empty; the box gets focus so the user lands on the field
        ' named in the message.
        If Trim(textBox.Text) = "" Then
            AppModule.ShowMessage("" & fieldName & "", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            textBox.Focus()
            Return False
        End If
        Return True
    End Function

    Private Async Sub OnClickAsync(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendTestEmailButton.Click
        ' No Await is used, so SendTestEmail runs synchronously on the UI thread and the wait
        ' cursor it sets stays up for the whole send.
        SendTestEmail()
    End Sub

    Private Sub RequestEntry(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The dialog is modal and gets the same connection key this form uses.
        Call New DocumentNumbersForm(_connectionKey).ShowDialog()
    End Sub


    Private Sub EnsureDefaultEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowInvoiceRibbonCheck.CheckedChanged
        ' The ribbon setting is stored and the ribbon redrawn only while _initialized is False.
        If Not _initialized Then
            AppModule.ActiveConfig(37) = ShowInvoiceRibbonCheck.Checked
            If AppModule.RibbonUi IsNot Nothing Then
                AppModule.RibbonUi.Invalidate()
            End If
        End If
    End Sub


    Private Sub FillResourceValues(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailApplyButton.Click
        Dim matchers As CaseInsensitiveMatchers
        ' The port is checked before any write, so an invalid port leaves every setting unchanged.
        ' IsNumeric accepts decimals: "587.5" passes and CInt rounds it to 588.
        If Not IsNumeric(Trim(EmailPortBox.Text)) Then
            AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
            Exit Sub
        End If
        AppModule.ActiveConfig(35) = SendEmailRadio.Checked
        AppModule.ActiveConfig(AppConstants.SettingKey.EmailFormat) = EmailFormatCombo.Text
        AppModule.ActiveConfig(19) = EmailSmtpServerBox.Text
        AppModule.ActiveConfig(20) = CInt(EmailPortBox.Text)
        AppModule.ActiveConfig(2) = EmailUserNameBox.Text
        AppModule.ActiveConfig(5) = EmailPasswordBox.Text
        AppModule.ActiveConfig(3) = EmailSslCheckBox.Checked
        AppModule.ActiveConfig(4) = EmailFromBox.Text
        AppModule.ActiveConfig(36) = EmailInvoiceSubjectBox.Text
        AppModule.ActiveConfig(0) = EmailQuoteSubjectBox.Text
        AppModule.ActiveConfig(1) = EmailPurchaseOrderSubjectBox.Text
        AppModule.ActiveConfig(6) = AgingSubjectBox.Text
        AppModule.ActiveConfig(34) = StatementSubjectBox.Text
        AppModule.ActiveConfig(24) = EmailBccBox.Text
        AppModule.ActiveConfig(23) = RequestReceiptCheckBox.Checked
        ' Check states are saved as "0", "1" or "2" (Unchecked, Checked, Indeterminate) through
        ' CInt then CStr.
        matchers = ExcelExportHelper.ReportConfigs(_connectionKey)
        matchers.SaveValue(10, CStr(CInt(RemoveInvoiceRowColCheckBox.CheckState)))
        matchers.SaveValue(11, CStr(CInt(ExtractProtectCheckBox.CheckState)))
        matchers.SaveValue(39, ExtractProtectPasswordBox.Text)
        ExcelExportHelper.RefreshListWindows(True)
    End Sub

    Private Sub ConfirmAndApply(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecalculateDataButton.Click
        ' Only Yes proceeds; No and Cancel both leave the data untouched.
        If AppModule.ShowMessage("", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
            Try
                ExcelExportHelper.ReportConfigs(_connectionKey).GetSlot(0).Recalculate(Nothing, True, False)
            Catch ex As Exception
                AppModule.FormatErrorMessage(_formId, ex, "", False)
            End Try
        End If
    End Sub

    Private Sub ImportFilesFromFolder(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetFormPropertiesButton.Click
        Dim xxx As String
        ' Only .txt files directly in the AppModule.RetryLabel folder are removed, not those in
        ' subfolders. With no Try here, a failed delete stops the loop before CheckEnvironment
        ' runs.
        For Each xxx In My.Computer.FileSystem.GetFiles(AppModule.RetryLabel, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.txt")
            My.Computer.FileSystem.DeleteFile(xxx)
        Next
        ExcelExportHelper.CheckEnvironment()
        AppModule.ShowMessage("Aktualizované", MsgBoxStyle.Information, AppModule.DefaultCaption)
    End Sub

    Private Sub BuildDisplayText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnSheetPickerApplyButton.Click
        Dim RecordID As String = "Seriové číslo"
        ' Each unchecked option rebuilds the string from its first n and last n+2 characters, n
        ' rising from 0 to 5, and the last test keeps only the first 6. With only the bill ID box
        ' unchecked, "Seriové číslo" becomes "Seriov".
        If Not OnSheetPickerBillingTargetCheck.Checked Then
            RecordID = "" & Strings.Right(RecordID, 2)
        End If
        If Not OnSheetPickerShippingAddressCheck.Checked Then
            RecordID = Strings.Left(RecordID, 1) & "" & Strings.Right(RecordID, 3)
        End If
        If Not OnSheetPickerSalesRepCheck.Checked Then
            RecordID = Strings.Left(RecordID, 2) & "" & Strings.Right(RecordID, 4)
        End If
        If Not OnSheetPickerShippingOptionCheck.Checked Then
            RecordID = Strings.Left(RecordID, 3) & "" & Strings.Right(RecordID, 5)
        End If
        If Not OnSheetPickerPaymentTermCheck.Checked Then
            RecordID = Strings.Left(RecordID, 4) & "" & Strings.Right(RecordID, 6)
        End If
        If Not OnSheetPickerProductCheck.Checked Then
            RecordID = Strings.Left(RecordID, 5) & "" & Strings.Right(RecordID, 7)
        End If
        If Not OnSheetPickerBillIdCheck.Checked Then
            RecordID = Strings.Left(RecordID, 6) & ""
        End If
        ' When every box is checked the string is unchanged and is stored as empty instead.
        If RecordID = "Seriové číslo" Then
            RecordID = ""
        End If
        AppModule.ActiveConfig(38) = RecordID
        ExcelExportHelper.RefreshListWindows(False)
    End Sub

    ''' <summary>
    ''' Sends a test e-mail to the From address with the server settings as they stand in the boxes,
    ''' before they are applied.
    ''' </summary>
    Private Sub SendTestEmail()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Trim then CInt throws on a non-numeric port, which the Catch reports, so this test
            ' needs no separate validation.
            Dim mailer As New MailSender(EmailFromBox.Text, EmailSmtpServerBox.Text, CInt(Trim(EmailPortBox.Text)), EmailUserNameBox.Text,
                                         EmailPasswordBox.Text, EmailSslCheckBox.Checked, AppModule.RetryLabel, "")
            ' The test mail goes to the From address itself, plus the BCC box, with an empty
            ' dictionary and the receipt flag from the form.
            mailer.Send("", New Dictionary(Of String, String), EmailFromBox.Text, EmailBccBox.Text, Nothing, "", RequestReceiptCheckBox.Checked)
            AppModule.ShowMessage(EmailFromBox.Text, MsgBoxStyle.Information, AppModule.DefaultCaption)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        Finally
            ' Finally restores the cursor whether the send succeeded or failed.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
