' Edits one supplier row in a form built on DataEditForm. On load it restores the window bounds,
' caps each text box's length, adds Apply and Delete toolbar buttons and fills the custom-field
' grid from BoundRecord. CanClose checks the name and supplier ID, then copies the boxes and grid
' rows into BoundRecord in one edit and reloads rows through the table's report options.
' CanApplyStage routes the Save, Apply, Delete and Cancel actions, and _isApplying marks an Apply
' in progress. The bounds saved on closing are the ones restored on the next load.
Option Compare Text

Partial Friend Class SupplierEditForm
    Inherits DataEditForm

    ''' <summary>
    ''' True only while an Apply action runs ProcessSaveStage; CanClose reads it to skip
    ''' repopulating the grid after an attached save.
    ''' </summary>
    Private _isApplying As Boolean

    Friend Sub New(ByVal kind As Integer, ByVal table As String, ByVal record As TypedDataRow)
        ' The base class gets the supplier column from the table's report options, so
        ' ReportConfigs must already hold an entry for this table name before the form is built.
        MyBase.New(kind, table, ExcelExportHelper.ReportConfigs(table).Options.SupplierColumn, record)
        InitializeComponent()
    End Sub

#Region "NEW CODE"

    Friend Overrides Function CanClose() As Boolean
        ''Determine if it Is a valid entry
        Dim attached As Boolean
        Dim supplierName As String = ""
        Dim supplierId As String = ""

        Try
            ' IsAttached is read once here and this copy drives the ID checks, the row insert and
            ' the grid refresh; the timestamp step below reads IsAttached again.
            attached = IsAttached

            supplierName = Trim(NameBox.Text)
            supplierId = Trim(SupplierIdBox.Text)

            If supplierName = "" Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Return False
            End If

            ' A blank ID is rejected only for a record that is not attached; VB's And evaluates
            ' both sides.
            If supplierId = "" And Not attached Then
                AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                SupplierIdBox.Focus()
                Return False
            End If

            ' For an attached record with a blank ID, AppendEntry is asked to accept it for the
            ' supplier column; a False result stops the save before anything is written.
            If attached And supplierId = "" Then
                With ExcelExportHelper.ReportConfigs(TableName).Options
                    If Not .AppendEntry(CShort(.SupplierColumn), supplierId) Then
                        AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        Return False
                    End If
                End With
            End If
        Catch ex As Exception
            ' Any exception during validation is reported and counts as a refusal to close.
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try

        Try
            ''Add record to SUPPLIERS table
            With BoundRecord
                ' Field writes, timestamps and custom-field rows all happen inside one edit, so
                ' EndEdit commits them together.
                .BeginEdit()
                .Item("") = supplierId
                .Item("") = supplierName
                .Item("") = AddressBox.Text
                .Item("") = CityStateBox.Text
                .Item("") = ZipBox.Text
                .Item("") = CountryBox.Text
                .Item("") = PhoneBox.Text
                .Item("") = EmailBox.Text
                .Item("") = CategoryBox.Text
                .Item("") = NotesBox.Text

                ''This needs to happen prior to saving.
                .Item("") = Now
                If IsAttached Then .Item("") = Now

                ' The grid rows are written while the edit is still open, before EndEdit.
                GridPopulator.SaveGridRows(TableName, BoundRecord, Me.CustomFieldGrid)
                .EndEdit()
            End With

            If attached Then
                ' An attached record is added to its table only after EndEdit, so it enters the
                ' table with every field already set.
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If

            ' The result follows LoadRows: False keeps the form open even though BoundRecord has
            ' already been written.
            If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                If attached Then
                    ' During an Apply the grid is not rebuilt here.
                    If Not _isApplying Then
                        IsRecordValid()
                    End If
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try
    End Function

    Friend Overrides Function CanApplyStage(ByVal stage As Integer) As Boolean

        ' Every branch reaches Return True, so callers learn nothing from the result; failures
        ' show up only as messages.
        Select Case stage
            Case AppConstants.ActionKind.Save
                Try
                    If CanClose() Then
                        ExcelExportHelper.RefreshListWindows(False)
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(EntryKind, ex, "", False)
                End Try

            Case AppConstants.ActionKind.Apply
                ' The flag is True only around this call.
                _isApplying = True
                ProcessSaveStage(AppConstants.ActionKind.Save)
                _isApplying = False

            Case AppConstants.ActionKind.Delete, AppConstants.ActionKind.Cancel
                Try
                    ' Delete and Cancel both remove BoundRecord, then close the form only if the
                    ' reload succeeds and the form is visible.
                    BoundRecord.Delete()

                    If ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows() Then
                        If Visible Then
                            Close()
                        End If
                    End If
                Catch ex As Exception
                    AppModule.ShowMessage("Error on Supplier cancel" & vbCrLf & ex.Message, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                End Try
        End Select

        Return True

    End Function

#End Region

#Region " EVENTS "

    Private Sub SupplierEditForm_FormClosing( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' The same key is used by RestoreWindowBounds in the Load handler.
        ExcelExportHelper.ReportConfigs(TableName).Config.SaveWindowBounds("", Me)
    End Sub

    ''' <summary>
    ''' Form Load
    ''' </summary>
    Private Sub SupplierEditForm_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load
        SupplierIdBox.Select()

        ''Align the close button with the right edge of the tab control
        Me.CloseButton.Location = New System.Drawing.Point(Me.MainTabs.Left + Me.MainTabs.Width - Me.CloseButton.Width, CInt((Me.BottomPanel.Height - Me.CloseButton.Height) / 2))

        _isApplying = False
        ' Only Apply and Delete get toolbar buttons, added to CommToolStrip in that order.
        For Each stage As Integer In New Integer() {AppConstants.ActionKind.Apply, AppConstants.ActionKind.Delete} : ExcelExportHelper.AddToolbarButton(CommToolStrip, stage) : Next

        ''Load values
        ExcelExportHelper.ReportConfigs(TableName).Config.RestoreWindowBounds("", Me)
        Try

            With ExcelExportHelper.ReportConfigs(TableName).Options
                ' Every box takes its limit from GetMaxLength with the same supplier column and a
                ' per-field second argument.
                Me.SupplierIdBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.NameBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.AddressBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.CityStateBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.ZipBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.CountryBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.PhoneBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.NotesBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.CategoryBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
                Me.EmailBox.MaxLength = .GetMaxLength(.SupplierColumn, "")
            End With

            ' Here IsRecordValid only fills the custom-field grid.
            IsRecordValid()

        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Datagrid cell end edit
    ''' </summary>
    Private Sub CustomFieldGrid_CellEndEdit(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                        Handles CustomFieldGrid.CellEndEdit
        ''Clear the error if the user moves off the column
        CustomFieldGrid.Rows(e.RowIndex).ErrorText = String.Empty
    End Sub

    Private Sub CustomFieldGrid_CellValidating(ByVal sender As Object, _
                                                   ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
                                                   Handles CustomFieldGrid.CellValidating
        ' GridPopulator receives the event args, including their Cancel flag, and does the
        ' checking.
        Call GridPopulator.ValidateCell(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Shows the custom fields of BoundRecord (the other columns are named by hidden text).
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        ' Rebuilds the grid from BoundRecord with column widths 150 and 100 and False as the fifth
        ' argument; the function always returns True.
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, Me.CustomFieldGrid, False, New Integer() {150, 100})
        Return True
    End Function


End Class
