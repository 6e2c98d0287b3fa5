' Edits one customer record in a form: the name, address, city/state, ZIP, country and contact
' boxes plus a grid of custom fields. Load sets the box limits from the table options and fills
' the controls through IsRecordValid, and CanClose writes them back into BoundRecord.
' CanApplyStage maps each toolbar stage value to a save, a flagged save through ProcessSaveStage,
' or a delete. _IsClosing is shared between CanApplyStage and CanClose.
Option Compare Text

Partial Class CustomerEditForm

    ''' <summary>
    ''' True only while CanApplyStage runs ProcessSaveStage, so any CanClose run in that time skips
    ''' reloading the controls.
    ''' </summary>
    Private _IsClosing As Boolean

    Friend Sub New(ByVal entityID As Integer, ByVal table As String, ByVal data As TypedDataRow)
        ' The table's options are looked up by its name from ReportConfigs, and their TableId is
        ' passed to the base form along with the row.
        MyBase.New(entityID, table, ExcelExportHelper.ReportConfigs.Item(table).Options.TableId, CObj(data))
        Me.InitializeComponent()
    End Sub

    Friend Overrides Function CanClose() As Boolean
        Dim attached As Boolean

        Try
            ' IsAttached is read before any edit, so the later decisions use its value from the
            ' start of the save.
            attached = IsAttached
            Dim customerName As String = Trim(Me.NameBox.Text)
            Dim address As String = Trim(Me.AddressBox.Text)
            Dim cityState As String = Trim(Me.CityStateBox.Text)

            ' Option Compare Text makes this comparison case-insensitive; a name of only spaces is
            ' empty after Trim, so it blocks the save.
            If customerName = "" Then
                MsgBox("Name is required for the Event Planner")
                CanClose = False
                Exit Function
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)

            CanClose = False
            Exit Function
        End Try

        Try
            ' All columns and custom-field grid rows are written between BeginEdit and EndEdit, so
            ' the row takes them as one edit.
            With BoundRecord
                .BeginEdit()
                .Item("Name") = Trim(Me.NameBox.Text)
                .Item("Address") = Trim(Me.AddressBox.Text)
                .Item("CityState") = Trim(Me.CityStateBox.Text)
                .Item("ZIP") = Trim(Me.ZipBox.Text)
                .Item("Country") = Trim(Me.CountryBox.Text)
                .Item("Contact") = Trim(Me.ContactBox.Text)
                GridPopulator.SaveGridRows(TableName, BoundRecord, Me.CustomFieldGrid)
                .EndEdit()
            End With

            ' When the form is attached, the edited row is added to its table's Rows after the
            ' edit ends.
            If attached Then
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            ' The result of CanClose is the result of LoadRows; when it fails, the form reports it
            ' cannot close.
            If ExcelExportHelper.ReportConfigs.Item(TableName).Options.LoadRows() Then
                If attached AndAlso Not _IsClosing Then
                    IsRecordValid()
                End If
                CanClose = True
            Else
                CanClose = False
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)

            CanClose = False
        End Try
    End Function

    Friend Overrides Function CanApplyStage(ByVal keepInfo As Integer) As Boolean

        Select Case keepInfo

            Case 20040511

                Try
                    ' Saves through CanClose and refreshes list windows only if that save
                    ' succeeded.
                    If Me.CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case 20120625

                _IsClosing = True

                ProcessSaveStage(AppConstants.ActionKind.oCanCancel)

                _IsClosing = False

            Case 20011012, 31111111

                Try
                    ' The stage values 20011012 and 31111111 both delete the row; the form closes
                    ' only if LoadRows then succeeds and the form is visible.
                    BoundRecord.Delete()
                    If ExcelExportHelper.ReportConfigs.Item(TableName).Options.LoadRows() Then
                        If Me.Visible Then Me.Close()
                    End If
                Catch ex As Exception
                    AppModule.ShowMessage("Cannot delete a/c. " & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                End Try

        End Select

        ' Returns True for every stage value, even after a failed save or delete.
        Return True

    End Function

    Private Sub CustomerEditForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same key as RestoreWindowBounds in Load, so the size and position are kept
        ' between openings.
        ExcelExportHelper.ReportConfigs.Item(TableName).Config.SaveWindowBounds("oPlannerDBInfoForDlg", Me)
    End Sub

    Private Sub CustomerEditForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.NameBox.Select()
        ' Right-aligns the button with MainTabs and centers it vertically in BottomPanel. With a
        ' panel 41 high and a button 24 high, (41-24)/2 is 8.5, and CInt rounds it to 8.
        Me.CloseButton.Location = New Point(Me.MainTabs.Left() + Me.MainTabs.Width() - Me.CloseButton.Width(), CInt((Me.BottomPanel.Height() - Me.CloseButton.Height()) / 2))

        _IsClosing = False
        ' Adds a toolbar button for three of the stage values handled in CanApplyStage.
        For Each stage As Integer In New Integer() {20040511, 20120625, 20011012} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next

        ExcelExportHelper.ReportConfigs.Item(TableName).Config.RestoreWindowBounds("oPlannerDBInfoForDlg", Me)
        Try
            With ExcelExportHelper.ReportConfigs.Item(TableName).Options

                ' Each box's MaxLength comes from its column in the table options, so typed text
                ' fits the column.
                Me.NameBox.MaxLength = .GetMaxLength(CObj(.TableId), "Name")
                Me.AddressBox.MaxLength = .GetMaxLength(CObj(.TableId), "Address")
                Me.CityStateBox.MaxLength = .GetMaxLength(CObj(.TableId), "CityState")
                Me.ZipBox.MaxLength = .GetMaxLength(CObj(.TableId), "ZIP")
                Me.CountryBox.MaxLength = .GetMaxLength(CObj(.TableId), "Country")
                Me.ContactBox.MaxLength = .GetMaxLength(CObj(.TableId), "Contact")

            End With

            IsRecordValid()
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        End Try

    End Sub

    Private Sub CustomFieldGrid_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFieldGrid.CellEndEdit
        Dim row As DataGridViewRow = Me.CustomFieldGrid.Rows(e.RowIndex())
        ' Once editing of a cell ends, clears any error text left on its row.
        row.ErrorText() = String.Empty
    End Sub

    Private Sub CustomFieldGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles CustomFieldGrid.CellValidating

        GridPopulator.ValidateCell(sender, e)
    End Sub

    ''' <summary>
    ''' Shows BoundRecord in the controls: the same columns CanClose saves, and the custom fields.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        ' Always returns True; the custom-field grid is filled after the six boxes.
        With BoundRecord
            Me.NameBox.Text = CStr(.Item("Name"))
            Me.AddressBox.Text = CStr(.Item("Address"))
            Me.CityStateBox.Text = CStr(.Item("CityState"))
            Me.ZipBox.Text = CStr(.Item("ZIP"))
            Me.CountryBox.Text = CStr(.Item("Country"))
            Me.ContactBox.Text = CStr(.Item("Contact"))
        End With
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, Me.CustomFieldGrid, False, New Integer() {150, 100})
        Return True
    End Function
End Class
