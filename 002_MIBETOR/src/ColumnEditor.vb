Option Compare Text

''' <summary>
''' The record dialog that DataGridForm.ProcessCommand opens for the tables without a form of their
''' own (DataGridForm.EditDialogs.vb): the record's columns in a field grid filled by GridPopulator, saved back
''' to the record and through the data layer.
''' </summary>
Friend Class ColumnEditor
    Inherits DataEditForm

    Private WithEvents FieldGrid As DataGridView

    Friend Sub New(ByVal kind As Integer, ByVal table As String, ByVal index As Integer, ByVal record As TypedDataRow)
        MyBase.New(kind, table, index, record)
        FieldGrid = New DataGridView()
        FieldGrid.Dock = DockStyle.Fill
        FieldGrid.Name = "FieldGrid"
        ContentPanel.Controls.Add(FieldGrid)
    End Sub

    Private Sub ColumnEditor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ExcelExportHelper.AddToolbarButton(CommToolStrip, AppConstants.ActionKind.cEnum_SaveWindow)
        Try
            IsRecordValid()
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows BoundRecord's fields in the grid.
    ''' </summary>
    Friend Overrides Function IsRecordValid() As Boolean
        GridPopulator.PopulateGrid(EntryKind, TableName, BoundRecord, FieldGrid, False, New Integer() {150, 100})
        Return True
    End Function

    ''' <summary>
    ''' Writes the grid back to the record (a new record is added to its table) and saves it.
    ''' </summary>
    Friend Overrides Function CanClose() As Boolean
        Dim isNew As Boolean = IsAttached
        Try
            BoundRecord.BeginEdit()
            GridPopulator.SaveGridRows(TableName, BoundRecord, FieldGrid)
            BoundRecord.EndEdit()
            If isNew Then
                BoundRecord.Table.Rows.Add(BoundRecord)
            End If
            Return ExcelExportHelper.ReportConfigs(TableName).Options.LoadRows()
        Catch ex As Exception
            AppModule.FormatErrorMessage(EntryKind, ex, "", False)
            Return False
        End Try
    End Function

    Friend Overrides Function CanApplyStage(ByVal stage As Integer) As Boolean
        If stage = AppConstants.ActionKind.cEnum_SaveWindow Then
            If CanClose() Then ExcelExportHelper.RefreshListWindows(False)
        End If
        Return True
    End Function

    Private Sub FieldGrid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles FieldGrid.CellValidating
        GridPopulator.ValidateCell(sender, e)
    End Sub

End Class
