' Edits one record from a table's report configuration. The form keeps the row, its key column and
' the key value seen when the row was bound, so the record can be found again. The constructor
' gets the column-metadata importer from ExcelExportHelper.ReportConfigs by table name and reads
' the key column for the row index. Toolbar clicks branch on the integer in each item's Tag: they
' reload through LookupRecord, check through NeedsCommit, or pass the code to CanApplyStage.
' Option Compare Text makes string comparisons here, such as those against "", ignore case.
Option Compare Text
Friend Class DataEditForm

    Private _entryKind As Integer
    Private _tableName As String
    Private _rowIndex As Integer
    Private _keyField As String
    ''' <summary>
    ''' Key-column value captured whenever the record is bound or reloaded; NeedsCommit passes it to
    ''' FindRecord to locate the record again.
    ''' </summary>
    Private _originalValue As Object
    Private _record As TypedDataRow
    ''' <summary>
    ''' Declared WithEvents so that MetaImporter_ErrorRaised receives the importer's _afA event.
    ''' </summary>
    Private WithEvents _metaImporter As ColumnMetadataImporter

    Friend ReadOnly Property EntryKind() As Integer
        Get
            Return _entryKind
        End Get
    End Property

    Friend ReadOnly Property TableName() As String
        Get
            Return _tableName
        End Get
    End Property

    Friend ReadOnly Property RowIndex() As Integer
        Get
            Return _rowIndex
        End Get
    End Property

    Public ReadOnly Property IsAttached() As Boolean
        Get
            ' DataRowState is a flag enum, so the And mask tests only the Detached bit; the
            ' property is True exactly when that bit is set.
            If (_record.RowState And DataRowState.Detached) = DataRowState.Detached Then
                IsAttached = True
            Else
                IsAttached = False
            End If
        End Get
    End Property

    Public ReadOnly Property BoundRecord() As TypedDataRow
        Get
            Return _record
        End Get
    End Property

    ''' <summary>
    ''' All four hooks return True in this class. The calls here ignore the results of CanApplyStage
    ''' and IsRecordValid, so an override acts through its side effects.
    ''' </summary>
    Friend Overridable Function CanApplyStage(ByVal stage As Integer) As Boolean
        Return True
    End Function

    Friend Overridable Function IsRecordValid() As Boolean
        Return True
    End Function

    Friend Overridable Function CanClose() As Boolean
        Return True
    End Function

    Friend Overridable Function CanSave() As Boolean
        Return True
    End Function

    Private Sub CommToolStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CommToolStrip.ItemClicked
        Dim record As TypedDataRow
        ' The Tag must convert to Integer; a failed CType throws outside any Try in this handler.
        Dim action As Integer = CType(e.ClickedItem.Tag(), Integer)
        Select Case action
            Case 1
                Try
                    ' NeedsCommit either returns a result or throws, so IsRecordValid runs only
                    ' after a found record, and a failed lookup is reported through
                    ' FormatErrorMessage.
                    If NeedsCommit() Then IsRecordValid()
                Catch ex As Exception
                    AppModule.FormatErrorMessage(0, ex, "", False)
                End Try
            Case 2, 3
                Dim parentForm As DataGridForm
                Try
                    ' An owner of another type makes CType throw, which the Catch reports; an
                    ' owner of Nothing simply ends the handler.
                    parentForm = CType(Me.Owner, DataGridForm)

                    If parentForm Is Nothing Then
                        '失誤處理，如果沒有母視窗則結束處理
                        Return
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(0, ex, "", False)
                    Return
                End Try

                Try
                    ' Action 3 asks the parent for its field list with True and action 2 with
                    ' False; an empty list ends the handler without reloading.
                    Dim fieldList As String = parentForm.BuildFieldList(If(action = 3, True, False))

                    If fieldList <> "" Then
                        record = _metaImporter.LookupRecord(_rowIndex, fieldList)
                        If record IsNot Nothing Then
                            _record = record
                            ' The key is re-read from the new row so that later NeedsCommit
                            ' lookups use the reloaded value.
                            _originalValue = _record(_keyField)

                            IsRecordValid()

                        End If
                    Else
                        Exit Sub
                    End If
                Catch ex As Exception
                    AppModule.FormatErrorMessage(0, ex, "", False)
                End Try
            Case Else
                ' The flag is read before CanApplyStage because an override may change the row
                ' state. If the Detached bit goes from set to clear for _JR, _Xr, 4 or _Mw, the
                ' key is refreshed.
                Dim wasAttached As Boolean = IsAttached
                CanApplyStage(action)
                If wasAttached Then
                    If Not IsAttached AndAlso (action = AppConstants.ActionKind._JR OrElse action = AppConstants.ActionKind._Xr OrElse action = 4 OrElse action = AppConstants.ActionKind._Mw) Then
                        _originalValue = _record(_keyField)
                    End If
                End If

        End Select
    End Sub

    Friend Function NeedsCommit() As Boolean
        ' While the Detached bit is set, a blank key for column kind 0 or a zero key for other
        ' kinds returns False without a lookup. For example, kind 0 with key "" gives False, and
        ' kind 0 with "A1" goes on to FindRecord.
        If IsAttached Then
            If ExcelExportHelper.ReportConfigs(_tableName).Options.GetColumnKind(_rowIndex, _keyField) = 0 Then
                If _originalValue = "" Then Return False
            Else
                If _originalValue = 0 Then Return False
            End If
        End If

        ' Replaces the bound record; a True return therefore always leaves a row in _record.
        _record = _metaImporter.FindRecord(_rowIndex, _keyField, _originalValue)
        If _record IsNot Nothing Then
            Return True
        Else
            Throw New ApplicationException($"在{NameOf(NeedsCommit)}方法中_md = nothing")
        End If
    End Function

    Public Sub ExecuteRowAction(ByVal action As AppConstants.EditAction, ByVal table As String, ByVal index As Integer, ByVal grid As DataGridView)
        Dim fieldName, cellValue, result As String
        Select Case action
            Case AppConstants.EditAction._AI
                Dim editor As New FieldEditorForm()

                ' Each branch uses the table and index parameters, not the form's own fields.
                If Not editor.NewColumn(_entryKind, table, index) Then Exit Sub
            Case AppConstants.EditAction._LF

                ' _LF and _TP both need a current grid row and do nothing without one.
                If grid.CurrentRow Is Nothing Then
                    Exit Sub
                End If

                Dim editor As New FieldEditorForm()

                If Not editor.EditColumn(_entryKind, table, index, grid) Then Exit Sub
            Case AppConstants.EditAction._TP

                If grid.CurrentRow Is Nothing Then
                    Exit Sub
                End If

                ' _TP copies the parameters of the device named in the first cell, after the user
                ' confirms; Cancel stops before any change.
                If AppModule.ShowMessage("將複製" & grid.CurrentRow.Cells(0).Value & "的設備參數，" & vbCrLf & vbCrLf & "請問確認該設備參數正確?", MsgBoxStyle.OkCancel, AppModule.DefaultCaption) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                fieldName = ExcelExportHelper.ReportConfigs(table).Options.GetTableNameAt(index)
                cellValue = CStr(grid.CurrentRow.Cells(0).Value)
                result = ExcelExportHelper.ReportConfigs(table).Options.ApplyColumnChange(AppConstants.EditAction._TP, fieldName, cellValue, "", 0, 0, "", "", "", 0, "")

                ' A non-empty result from ApplyColumnChange is shown as a warning.
                If result <> "" Then
                    AppModule.ShowMessage(result, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                End If
            Case Else
                Return
        End Select

    End Sub

    Private Sub MetaImporter_ErrorRaised(ByVal value As String) Handles _metaImporter._afA
        ' Both names are upper-cased, so the match ignores case.
        If _metaImporter.GetTableNameAt(_rowIndex).ToUpper() = value.ToUpper() Then
            IsRecordValid()
        End If
    End Sub

    Private Sub CloseHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Protected Sub ProcessSaveStage(ByVal stage As AppConstants.ActionKind)
        Try
            CanApplyStage(stage)
            If (_record.RowState And DataRowState.Unchanged) = DataRowState.Unchanged Then
                ' Only rows whose Unchanged bit is set are reloaded. The field argument is -1 when
                ' the key column is named Id in any case, and "" otherwise.
                _record = _metaImporter.LookupRecord(_rowIndex, IIf(StrComp(_keyField, "Id", CompareMethod.Text) = 0, -1, ""))
                IsRecordValid()
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

    Protected Sub EnsureToolbarButton()
        ' The button's Name is the action code as text, so repeated calls add it only once; its
        ' Tag carries the same code into the Case Else branch of ItemClicked.
        If Not CommToolStrip.Items.ContainsKey(CStr(AppConstants.ActionKind._ui)) Then
            Dim button As New ToolStripButton("執行關連範圍內放入", Resources2.ImageResource21)
            button.Tag = AppConstants.ActionKind._ui
            button.Name = CStr(AppConstants.ActionKind._ui)
            button.Alignment = ToolStripItemAlignment.Right
            button.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            button.TextImageRelation = TextImageRelation.ImageAboveText
            CommToolStrip.Items.Add(button)
        End If
    End Sub

    Private Sub DataEditForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Clearing the WithEvents field detaches MetaImporter_ErrorRaised, so the importer stops
        ' calling into the closing form.
        _metaImporter = Nothing
    End Sub

    Private Sub DataEditForm_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub

    Public Sub New(ByVal kind As Integer, ByVal table As String, ByVal index As Integer, ByVal source As Object)

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

        _entryKind = kind
        _tableName = table
        _rowIndex = index

        _metaImporter = ExcelExportHelper.ReportConfigs(table).Options
        _keyField = _metaImporter.GetKeyColumnName(index)

        ' A BindingSource must have a DataRowView as its current item; any other source type
        ' throws.
        If TypeOf source Is TypedDataRow Then
            _record = source
        ElseIf TypeOf source Is System.Windows.Forms.BindingSource Then
            Dim bindingSrc As BindingSource = source
            _record = CType(bindingSrc.Current, DataRowView).Row
        Else
            Throw New ApplicationException("無效的類型傳入")
        End If

        ' Captures the starting key value that NeedsCommit later matches against.
        _originalValue = _record(_keyField)

    End Sub
End Class
