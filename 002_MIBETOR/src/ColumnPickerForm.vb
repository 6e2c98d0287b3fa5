' Shows a DataGridView's columns as a checked list, and checking one shows or hides that column at
' once. The worksheet constructor sets no grid, so loading and checking then do nothing. Closing
' drops the sheet and grid references.
Option Explicit On
Imports System.Data
Imports System.Windows.Forms
Imports NetOffice.ExcelApi

Partial Class ColumnPickerForm
    Dim FormName As String
    Dim WS_Name As String
    Dim WS As Worksheet
    Dim WSStr As String
    Dim RGStr As String
    Dim SourceDA() As String
    Dim TargetDA() As String
    Dim FormChanged As Boolean
    Private dgv As DataGridView
    Private dv As DataView
    Private ExportIndex As Integer
    Friend Sub New(index As Integer, strFormName As String, grid As DataGridView, view As DataView)
        Me.FormName = strFormName
        Me.dgv = grid
        Me.dv = view
        Me.ExportIndex = index
        ' this call is required by the designer.
        InitializeComponent()
    End Sub
    ' overload to work with spreadsheet tabs
    Friend Sub New(index As Integer, strFormName As String, wsObj As Object, sheet As NetOffice.ExcelApi.Worksheet, tag As String)
        Me.FormName = strFormName
        ' CType throws if wsObj cannot convert to String.
        Me.WS_Name = CType(wsObj, String)
        Me.WS = sheet
        ' sheet must not be Nothing, since its Name is read here.
        Me.WSStr = sheet.Name
        Me.RGStr = tag
        Me.ExportIndex = index
        ' this call is required by the designer.
        InitializeComponent()
    End Sub
    Private Sub FormExportColumns_Closing(sender As Object,
                                   e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.WS = Nothing
        Me.dgv = Nothing
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    ' The grid's columns, checked when shown; a check shows or hides that column of the list.
    Private Sub FormExportColumns_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The list stays empty when the form is built from a worksheet.
        If dgv Is Nothing Then Return
        For Each column As DataGridViewColumn In dgv.Columns
            ColumnsListBox.Items.Add(column.HeaderText, column.Visible)
        Next
    End Sub
    Private Sub lstColumns_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ColumnsListBox.ItemCheck
        If dgv Is Nothing Then Return
        ' e.Index matches the column index because Load added items in column order; NewValue is
        ' used because the check has not yet changed.
        dgv.Columns(e.Index).Visible = (e.NewValue = CheckState.Checked)
    End Sub
End Class
