' Designer-side half of a form that extends MainForm2: it declares the toolstrip filter controls,
' the two DataGridViews, the binding source and the paging, colour and filter state fields, and it
' releases the component container when the form is disposed. Dispose frees the container at most
' once, on the managed path, and then always hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataGridForm
    Inherits MainForm2

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a managed disposal (disposing True) touches _components; when the finalizer calls
        ' with False, control goes straight to MyBase.Dispose.
        If disposing Then
            ' _isDisposed makes a second Dispose(True) a no-op here, so the container is never
            ' disposed twice.
            If Not _isDisposed Then
                ' The flag is set before the container is disposed, so a re-entrant call during
                ' that disposal also skips this block.
                _isDisposed = True
                ' _components stays Nothing when no designer components were created, so disposing
                ' it is skipped.
                If _components IsNot Nothing Then
                    _components.Dispose()
                End If
            End If
        End If
        ' The base form's Dispose runs on every call, including the finalizer path and repeat
        ' calls.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents tsComm As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStrip
    Friend WithEvents cboField As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cboOperator As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents txtFilterKeyValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cmdFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSetAsDefault As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents oDatagrid As System.Windows.Forms.DataGridView
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents lblSelectionQuickHelp As System.Windows.Forms.Label
    Friend WithEvents cmdAddItem As System.Windows.Forms.Button
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents lblFilterHelp As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmdClearItem As System.Windows.Forms.Button
    Friend WithEvents oGridSummary As System.Windows.Forms.DataGridView
    Friend WithEvents Item As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdSearchWithinResults As System.Windows.Forms.ToolStripButton
    Friend WithEvents mbs As System.Windows.Forms.BindingSource
    Private _formId As Integer
    Friend TableName As String
    Private CurrentState As Short
    Private _captionText As String
    Private _isDataBound As Boolean
    Private _currentRow As TypedDataRow
    Private _pageIndex As Integer
    Private _tableName As String
    Private SortOrder As String
    Friend WithEvents md As ColumnMetadataImporter
    Private _dataView As System.Data.DataView
    Private _isDirty As Boolean
    Private _isFiltering As Boolean
    Private _fieldNames2() As String
    Private _fieldCodes() As Short
    Private _defaultRowColor As Integer
    Private _evenRowColor As Integer
    Private _filterCount As Integer
    Private _buttonRowY As Integer
    Private _pageSize As Integer
    Private _closedColor As Integer
    Private _pendingColor As Integer
    Private _archivedColor As Integer
    Private _columnCount As Integer
    Private _lastColumnIndex As Integer
    Private _keyCollection As Collection
    Private _errorShown As Boolean
    ''' <summary>
    ''' In this file the flag is read and written only by Dispose.
    ''' </summary>
    Private _isDisposed As Boolean

End Class
