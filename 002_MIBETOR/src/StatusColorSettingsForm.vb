''' <summary>
''' Lets the user recolor the status labels of one record category, chosen by the task string that
''' EditTarget stores before showing the form modally. On load, the form removes every tab except
''' that category's tab and paints its labels from AppModule.ActiveConfig. The color buttons change
''' only the labels, and OK copies the label colors back into ActiveConfig as ARGB integers.
''' EditTarget returns True only when the form closed through OK.
''' </summary>
Friend Class StatusColorSettingsForm
    Dim strSelectedTask As String
    ''' <summary>
    ''' Stays True unless OK is clicked, and EditTarget returns its negation.
    ''' </summary>
    Dim m_blnCancel As Boolean

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub StatusColorSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Starting as cancelled means any close other than OK, such as the title-bar close button,
        ' counts as a cancel.
        m_blnCancel = True

        ' StrComp with CompareMethod.Text ignores case, so "COMPONENT_XXXIII" also takes this
        ' branch. It returns 0 only when the whole string matches, so "component_xxx" does not
        ' match here.
        If StrComp(strSelectedTask, "component_xxxiii", CompareMethod.Text) = 0 Then

            ' With the other tabs removed, only this category's buttons can be clicked.
            ' SelectNewColor relies on this when it treats an unmatched sender as this category's
            ' last button.
            SettingsTabs.TabPages.Remove(InvoiceTab)
            SettingsTabs.TabPages.Remove(ProductTab)
            SettingsTabs.TabPages.Remove(QuoteTab)

            ' Colors are stored as signed ARGB integers. For example, opaque red saved as -65536
            ' becomes Color.FromArgb(-65536) again on the next load.
            CustomerActiveLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.CustomerActiveColor)))
            CustomerInactiveLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.CustomerInactiveColor)))
            CustomerTerminatedLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.CustomerTerminatedColor)))

        ElseIf StrComp(strSelectedTask, "component_xxxii", CompareMethod.Text) = 0 Then

            SettingsTabs.TabPages.Remove(InvoiceTab)
            SettingsTabs.TabPages.Remove(CustomerTab)
            SettingsTabs.TabPages.Remove(QuoteTab)

            ProductActiveLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.ProductActiveColor)))
            ProductInactiveLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.ProductInactiveColor)))

        ElseIf StrComp(strSelectedTask, "component_xxx", CompareMethod.Text) = 0 Then

            SettingsTabs.TabPages.Remove(InvoiceTab)
            SettingsTabs.TabPages.Remove(CustomerTab)
            SettingsTabs.TabPages.Remove(ProductTab)

            QuoteNewLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.QuoteNewColor)))
            QuoteConvertedLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.QuoteConvertedColor)))

        Else

            ' Any task string that matches none of the three above, including Nothing (which
            ' StrComp treats as empty), falls through to the invoice tab.
            SettingsTabs.TabPages.Remove(CustomerTab)
            SettingsTabs.TabPages.Remove(ProductTab)
            SettingsTabs.TabPages.Remove(QuoteTab)

            InvoicePendingLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePendingColor)))
            InvoicePaidLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor)))
            InvoiceVoidLabel.BackColor = Color.FromArgb(CInt(AppModule.ActiveConfig(AppConstants.SettingKey.InvoiceVoidColor)))

        End If

    End Sub

    Public Function EditTarget(strTask As String) As Boolean


        ' This must be set before ShowDialog, because the Load handler reads it when the form
        ' first appears.
        strSelectedTask = strTask

        Try

            Me.ShowDialog()

        Catch ex As Exception

            ' If the form fails to show, the user sees the message and the caller gets False, the
            ' same result as a cancel.
            AppModule.ShowMessage("Error showing dialog" & vbTab & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)

            Return False

        End Try

        ' Assigning to the function name sets the return value. True means OK ran and ActiveConfig
        ' was updated.
        EditTarget = Not m_blnCancel

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click

        m_blnCancel = True

        Me.Close()

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles OkButton.Click

        ' The flag is cleared first so that EditTarget reports success once Close ends ShowDialog.
        m_blnCancel = False

        If StrComp(strSelectedTask, "component_xxxiii", CompareMethod.Text) = 0 Then

            ' Only the selected category's keys are written, so the other categories' settings
            ' keep their values.
            AppModule.ActiveConfig(AppConstants.SettingKey.CustomerActiveColor) = CustomerActiveLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.CustomerInactiveColor) = CustomerInactiveLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.CustomerTerminatedColor) = CustomerTerminatedLabel.BackColor.ToArgb()


        ElseIf StrComp(strSelectedTask, "component_xxxii", CompareMethod.Text) = 0 Then

            AppModule.ActiveConfig(AppConstants.SettingKey.ProductActiveColor) = ProductActiveLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.ProductInactiveColor) = ProductInactiveLabel.BackColor.ToArgb()


        ElseIf StrComp(strSelectedTask, "component_xxx", CompareMethod.Text) = 0 Then

            AppModule.ActiveConfig(AppConstants.SettingKey.QuoteNewColor) = QuoteNewLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.QuoteConvertedColor) = QuoteConvertedLabel.BackColor.ToArgb()

        Else

            AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePendingColor) = InvoicePendingLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor) = InvoicePaidLabel.BackColor.ToArgb()
            AppModule.ActiveConfig(AppConstants.SettingKey.InvoiceVoidColor) = InvoiceVoidLabel.BackColor.ToArgb()


        End If

        Me.Close()

    End Sub

    Private Sub SelectNewColor(sender As Object, e As EventArgs) Handles CustomerActiveColorButton.Click, CustomerInactiveColorButton.Click, CustomerTerminatedColorButton.Click, InvoicePaidColorButton.Click, InvoicePendingColorButton.Click, InvoiceVoidColorButton.Click, ProductActiveColorButton.Click, ProductInactiveColorButton.Click, QuoteConvertedColorButton.Click, QuoteNewColorButton.Click

        ' A new dialog is created for each click, so it opens with its default color rather than
        ' the label's current one.
        Dim the_dialog As New ColorDialog

        ' If the user cancels the color dialog, the label keeps its color.
        If the_dialog.ShowDialog() = _
            Windows.Forms.DialogResult.OK _
        Then

            If StrComp(strSelectedTask, "component_xxxiii", CompareMethod.Text) = 0 Then

                If sender Is CustomerActiveColorButton Then
                    CustomerActiveLabel.BackColor = the_dialog.Color
                ElseIf sender Is CustomerInactiveColorButton Then
                    CustomerInactiveLabel.BackColor = the_dialog.Color
                Else
                    ' Any sender other than the first two reaches this line. Only this category's
                    ' tab remains, so that sender is its third button.
                    CustomerTerminatedLabel.BackColor = the_dialog.Color
                End If

            ElseIf StrComp(strSelectedTask, "component_xxxii", CompareMethod.Text) = 0 Then

                If sender Is ProductActiveColorButton Then
                    ProductActiveLabel.BackColor = the_dialog.Color
                Else
                    ProductInactiveLabel.BackColor = the_dialog.Color
                End If

            ElseIf StrComp(strSelectedTask, "component_xxx", CompareMethod.Text) = 0 Then

                If sender Is QuoteNewColorButton Then
                    QuoteNewLabel.BackColor = the_dialog.Color
                Else
                    QuoteConvertedLabel.BackColor = the_dialog.Color
                End If

            Else

                ' The invoice labels are handled the same way: the third label takes any sender
                ' that is not the pending or paid button.
                If sender Is InvoicePendingColorButton Then
                    InvoicePendingLabel.BackColor = the_dialog.Color
                ElseIf sender Is InvoicePaidColorButton Then
                    InvoicePaidLabel.BackColor = the_dialog.Color
                Else
                    InvoiceVoidLabel.BackColor = the_dialog.Color
                End If

            End If

        End If

    End Sub

End Class
