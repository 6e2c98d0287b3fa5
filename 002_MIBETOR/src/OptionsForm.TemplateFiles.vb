Partial Friend Class OptionsForm
    Inherits MainForm2

    ''' <summary>
    ''' Nothing awaits an Async Sub, so its failures must be caught here.
    ''' </summary>
    Private Async Sub TemplateButton_Click(sender As Object, e As EventArgs) Handles InvoiceTemplateButton.Click, QuoteTemplateButton.Click, PurchaseOrderTemplateButton.Click, AgingReportTemplateButton.Click, StatementTemplateButton.Click

        Dim fileName As String
        Dim content As String
        Dim filePath As String

        If sender Is InvoiceTemplateButton Then
            fileName = CStr(ExcelExportHelper.ErrorLabel)
            content = Resources2.TextResource03
        ElseIf sender Is QuoteTemplateButton Then
            fileName = CStr(ExcelExportHelper.NullPlaceholder)
            content = Resources2.TextResource06
        ElseIf sender Is PurchaseOrderTemplateButton Then
            fileName = CStr(ExcelExportHelper.DefaultSheetTitle)
            content = Resources2.TextResource05
        ElseIf sender Is AgingReportTemplateButton Then
            fileName = CStr(ExcelExportHelper.DateFormatPattern)
            content = Resources2.TextResource04
        Else
            fileName = CStr(ExcelExportHelper.ExportFolder)
            content = Resources2.TextResource07
        End If

        ' Plain concatenation, so the folder value must already end with a path separator.
        filePath = AppModule.RetryLabel & fileName

        ' An existing file is never overwritten, so edits to a template survive later clicks.
        If Not My.Computer.FileSystem.FileExists(filePath) Then
            Try
                My.Computer.FileSystem.WriteAllText(filePath, content, False)
            Catch ex As Exception
                AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                ' Skips opening a file that was never written.
                Exit Sub
            End Try
        End If

        Try
            Await AppModule.LaunchProcessAsync(filePath)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_formId, ex, "", False)
        End Try

    End Sub

    Private Structure ConfigSection
        Public FirstText As String
        Public SecondText As String
        Public ThirdText As String
        Public IsEnabled As Boolean
    End Structure

End Class
