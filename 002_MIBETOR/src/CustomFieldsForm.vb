' Edits one data row in a dialog. On load, six columns are copied into text boxes and a grid of
' custom fields is filled. On save, the company name is checked, the boxes are written back in the
' same column order, the grid rows are saved, a new row is added to its table, and the table's
' rows are reloaded. CanApplyStage maps toolbar actions to save, delete or save-and-stay-open,
' using the KeepOpen flag. Window bounds are restored on load and stored on closing under one
' fixed key.
Option Compare Text

Partial Friend Class CustomFieldsForm
    Inherits DataEditForm

    ''' <summary>
    ''' Set to True only around the BillWindow stage's ProcessSaveStage call, so that if CanClose
    ''' runs then, it skips refilling the controls for a new row.
    ''' </summary>
    Private KeepOpen As Boolean

    Friend Sub New(ByVal gametype As Integer, ByVal cGroup As String, ByVal dataRow As TypedDataRow)
        ' The base constructor receives the same group's ReportConfigs Options._88 value along
        ' with the row.
        MyBase.New(gametype, cGroup, ExcelExportHelper.ReportConfigs(cGroup).Options._88, dataRow)
        InitializeComponent()

    End Sub

#Region "  PanelFunction  "

    Friend Overrides Function CanClose() As Boolean
        ' Read before any edit. When True, the row is added to its table after EndEdit.
        Dim bNew = IsAttached
        Try

            'validate:
            Dim sClientName As String = Trim(NameBox.Text)
            Dim sJobName As String = Trim(AddressBox.Text)
            Dim sCityState As String = Trim(CityStateBox.Text)

            ' Because the text is trimmed first, a name of only spaces, such as "   ", is also
            ' rejected, and nothing is written to the row.
            If sClientName = "" Then
                AppModule.ShowMessage("Invalid Company name.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Return False
            End If

        Catch ex As Exception

            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False

        End Try

        Try

            With BoundRecord
                ' The boxes map to columns by position, so CityStateBox holds Job_WebPage, ZipBox
                ' holds Client_Contact_Person and so on, the same pairing the load handler and
                ' IsRecordValid use.
                .BeginEdit()

                .Item("name") = Me.NameBox.Text
                .Item("address") = Me.AddressBox.Text
                .Item("Job_WebPage") = Me.CityStateBox.Text
                .Item("Client_Contact_Person") = Me.ZipBox.Text
                .Item("Contact_PhoneNumber") = Me.CountryBox.Text
                .Item("Contact_Mobile") = Me.ContactBox.Text


                'Database Update
                GridPopulator.SaveGridRows(TableName, BoundRecord, CustomFieldGrid)

                .EndEdit()
            End With

            ' Only a new row is added. An existing row already belongs to its table.
            If bNew Then
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            ' The result depends on LoadRows. If it returns False, CanClose returns False even
            ' though the row was already written.
            If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                If bNew AndAlso Not KeepOpen Then
                    IsRecordValid()
                End If
                Return True
            End If

            Return False

        Catch ex As Exception

            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False

        End Try

    End Function

    Friend Overrides Function CanApplyStage(ByVal stage As Integer) As Boolean
        Select Case stage
            Case AppConstants.ActionKind.cEnum_SaveWindow
                Try
                    ' List windows are refreshed only when validation and saving succeed.
                    If CanClose() = True Then ExcelExportHelper.RefreshListWindows(False)
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case AppConstants.ActionKind.cEnum_DeleteWindow, AppConstants.ActionKind.cEnum_CancelWindow
                Try
                    ' Delete and Cancel both delete the bound row. The form closes only if
                    ' LoadRows succeeds and the form is visible.
                    BoundRecord.Delete()
                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() AndAlso Me.Visible Then Me.Close()
                Catch ex As Exception
                    AppModule.ShowMessage("Line dom 'closing the form" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
                End Try

            Case AppConstants.ActionKind.cEnum_BillWindow
                KeepOpen = True
                'don't exit or close
                ProcessSaveStage(AppConstants.ActionKind.cEnum_SaveAndDoNothing)
                KeepOpen = False
        End Select

        ' Returns True for every stage, including ones not listed; errors are reported by message
        ' instead.
        Return True

    End Function

#End Region

#Region "  Panel Events  "

    Private Sub CustomFieldsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Uses the same key that RestoreWindowBounds reads on load.
        ExcelExportHelper.ReportConfigs(TableName).Config.SaveWindowBounds("zzStatusInfoPanel", Me)
    End Sub

    Private Sub CustomFieldsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NameBox.Select()
        ' Aligns the button's right edge with MainTabs and centres it vertically: with a 40-pixel
        ' panel and a 24-pixel button, y = (40 - 24) / 2 = 8.
        CloseButton.Location = New System.Drawing.Point(MainTabs.Left + MainTabs.Width - CloseButton.Width, CInt((BottomPanel.Height - CloseButton.Height) / 2))
        KeepOpen = False
        ExcelExportHelper.AddToolbarButton(CommToolStrip, AppConstants.ActionKind.cEnum_SaveWindow)
        ExcelExportHelper.AddToolbarButton(CommToolStrip, AppConstants.ActionKind.cEnum_DeleteWindow)

        ExcelExportHelper.ReportConfigs(TableName).Config.RestoreWindowBounds("zzStatusInfoPanel", Me)

        Try
            With ExcelExportHelper.ReportConfigs(TableName).Options

                ' Each limit is looked up by the column name that the box is saved to.
                NameBox.MaxLength = .GetMaxLength(._88, "name")
                AddressBox.MaxLength = .GetMaxLength(._88, "address")
                CityStateBox.MaxLength = .GetMaxLength(._88, "Job_WebPage")
                ZipBox.MaxLength = .GetMaxLength(._88, "Client_Contact_Person")
                CountryBox.MaxLength = .GetMaxLength(._88, "Contact_PhoneNumber")
                ContactBox.MaxLength = .GetMaxLength(._88, "Contact_Mobile")

            End With

            ' Called after the limits are set, so the loaded text is shown in boxes that already
            ' have their MaxLength.
            IsRecordValid()
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "Error loading the form", False)
        End Try

    End Sub
#End Region

    Private Sub CustomFieldGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles CustomFieldGrid.CellEndEdit
        ' Clears any error text left on the row once editing of one of its cells ends.
        CustomFieldGrid.Rows(e.RowIndex).ErrorText = String.Empty

    End Sub

    Private Sub CustomFieldGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles CustomFieldGrid.CellValidating
        GridPopulator.ValidateCell(sender, e)

    End Sub

    ''' <summary>
    ''' Shows BoundRecord in the controls: the same columns CanClose saves, and the custom fields.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        With BoundRecord
            ' Each column must hold a value that CStr can convert. A DBNull raises an exception,
            ' which on load is caught and reported as "Error loading the form".
            Me.NameBox.Text = CStr(.Item("name"))
            Me.AddressBox.Text = CStr(.Item("address"))
            Me.CityStateBox.Text = CStr(.Item("Job_WebPage"))
            Me.ZipBox.Text = CStr(.Item("Client_Contact_Person"))
            Me.CountryBox.Text = CStr(.Item("Contact_PhoneNumber"))
            Me.ContactBox.Text = CStr(.Item("Contact_Mobile"))
        End With
        ' The grid is refilled from BoundRecord after the text boxes, with 150 and 100 passed as
        ' the integer array.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, Me.CustomFieldGrid, False, New Integer() {150, 100})
        Return True
    End Function

End Class
