' Sets up a grid form over one table of a report configuration, using either a view passed in or a
' query run by that configuration. Both constructors record the form id and hand off to
' ApplyFilter. ApplyFilter looks up the configuration by source name and keeps its options in
' Criteria. From the state number it derives the table name, data view, title and taskbar
' visibility.
Partial Friend Class DataGridForm
    Inherits MainForm2

    Friend WithEvents FilterTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FilterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ResetButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SetDefaultButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ItemGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectionHelpLabel As System.Windows.Forms.Label
    Friend WithEvents AddItemButton As System.Windows.Forms.Button
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents FilterHelpLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ClearItemButton As System.Windows.Forms.Button
    Friend WithEvents GridSummaryView As System.Windows.Forms.DataGridView
    Friend WithEvents ItemColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SearchWithinButton As System.Windows.Forms.ToolStripButton
    Private WithEvents ItemBindingSource As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Assigned by ApplyFilter from the configuration's options; it supplies the table name, the
    ''' queried view and the state values checked for taskbar visibility.
    ''' </summary>
    Private WithEvents Criteria As ColumnMetadataImporter

    Private _isLoaded As Boolean = False
    Private IsReadOnly As Boolean = False
    Private _fieldNames As String() = New String() {"", "", "", "", "", ""}

    Public Sub New(ByVal formId As Int32, ByVal sourceName As String, ByVal caption As String, ByVal view As DataView, ByVal row As TypedDataRow)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _formId = formId
        ' Set before ApplyFilter runs, because ApplyFilter reads this row for the title and
        ' taskbar decision.
        _currentRow = row
        ' The state is the index of the view's table within the configuration, so the view must
        ' not be Nothing here.
        ApplyFilter(sourceName, caption, view, ExcelExportHelper.ReportConfigs(sourceName).Options.GetTableIndex(view.Table.TableName))
    End Sub

    Public Sub New(ByVal formId As Int32, ByVal sourceName As String, ByVal caption As String, ByVal state As Int32)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _formId = formId
        ' With no view, ApplyFilter queries the data itself, and a state of 0 stops it with a
        ' warning.
        ApplyFilter(sourceName, caption, Nothing, state)
    End Sub

    Private Sub ApplyFilter(ByVal sourceName As String, ByVal caption As String, ByVal view As DataView, ByVal state As Int32)
        ' Returns before any field is assigned, so the form's table, view and title stay unset.
        If view Is Nothing And state = 0 Then
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Return
        End If
        TableName = sourceName
        Dim config As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(TableName)
        Criteria = config.Options
        _isDirty = config.Options.Mode = AppConstants.StorageMode._MF
        Dim configValue As XmlTableStore = config.Config
        config = Nothing

        _captionText = caption

        CurrentState = state
        _tableName = Criteria.GetTableNameAt(CurrentState)
        If view Is Nothing Then
            _dataView = Criteria.QueryView(CurrentState, "", "", True, False)
        Else
            ' ToTable builds a separate table from the view's rows.
            _dataView = New TypedDataTable(view.ToTable()).DefaultView
        End If
        If _currentRow Is Nothing Then
            SortOrder = ""
        Else
            SortOrder = _currentRow.Table.TableName
        End If

        ' Not binds tighter than And, so this is True only when the form is not loaded, has no
        ' current row, and the state equals one of the seven listed Criteria values.
        Me.ShowInTaskbar = Not _isLoaded And _currentRow Is Nothing And (CurrentState = Criteria._c1 _
                                                Or CurrentState = Criteria._q1 _
                                                Or CurrentState = Criteria._us _
                                                Or CurrentState = Criteria._pb _
                                                Or CurrentState = Criteria._Su _
                                                Or CurrentState = Criteria.SupplierColumn _
                                                Or CurrentState = Criteria._88)
        ' With no current row, the title reads "<table> for  (Ctrl+Shft+A for Quick Help)", with
        ' nothing between "for" and the parenthesis.
        Me.Text = _tableName & " for " & SortOrder & " (Ctrl+Shft+A for Quick Help)"
    End Sub

    <DebuggerStepThrough()>
    Private Sub ClearPendingFlag(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs on each activation, so the flag is False again whenever the form regains focus.
        _errorShown = False
    End Sub

End Class
