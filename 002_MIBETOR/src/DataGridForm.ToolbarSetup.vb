Option Compare Text

Partial Friend Class DataGridForm
    Inherits MainForm2

    ''' <summary>
    ''' Detaches the row painting handler that ResizeGridToFit attached for the same state, so this
    ''' If chain must pick states in the same way. It runs first because the comparisons read
    ''' members of Criteria, which is set to Nothing at the end of this method.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If CurrentState = Criteria._c1 Then
            RemoveHandler ItemGrid.RowPrePaint, AddressOf ColorRowByStatus
        ElseIf CurrentState = Criteria._us Then
            RemoveHandler ItemGrid.RowPrePaint, AddressOf ColorRowByPriority
        ElseIf CurrentState = Criteria._q1 Then
            RemoveHandler ItemGrid.RowPrePaint, AddressOf ColorRowByCategory
        ElseIf CurrentState = Criteria._pb Then
            RemoveHandler ItemGrid.RowPrePaint, AddressOf ColorRowByState
        End If
        ' Any failure while saving layout is swallowed, so the form still closes. Layout is saved
        ' only outside selection mode.
        Try
            If Not _isLoaded Then
                ExcelExportHelper.SaveGridLayout(_formId, TableName, _tableName, SortOrder, ItemGrid, Me)
                ' IsReadOnly is set by ResizeGridToFit when it auto-fitted the window because no
                ' size was stored. Deleting the same table and sort key here means the next load
                ' finds it empty and auto-fits again. A missing key makes DeleteSetting throw, and
                ' the empty Catch absorbs that.
                If IsReadOnly Then
                    DeleteSetting(AppModule.DefaultCaption, "", "" & _tableName & "" & SortOrder)
                End If
            End If
        Catch ex As Exception
        End Try
        ' Cleared last because every earlier step in this method reads Criteria or the binding
        ' source's grid.
        ItemBindingSource = Nothing
        Criteria = Nothing
    End Sub

    Protected Overrides Sub Finalize()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Rebuilds CommandStrip from an empty item list. Each branch adds its own sequence of helper
    ''' buttons and separators, and the method always ends with one right-aligned button.
    ''' OnToolStripItemClicked later dispatches clicks by converting each item's Tag with CInt.
    ''' </summary>
    Private Sub InitializeToolStrip()
        Dim button As ToolStripButton = Nothing
        ' Paired with ResumeLayout at the end, so the strip lays itself out once after all items
        ' are in place rather than after every Add.
        CommandStrip.SuspendLayout()
        With CommandStrip
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
            .AutoSize = True
            .Margin = New Padding(0)
        End With
        FilterStrip.Margin = New Padding(0)

        ' The first true branch wins. Selection mode is tested before any state, and _us is tested
        ' only after _q1, _pb, _Su, SupplierColumn and _88. Any state not named falls to the final
        ' Else.
        If _isLoaded Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._c1 Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 1)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 3)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 2)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 6)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._q1 Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ' The same setting is read twice, at this line and at the separator below. This keeps
            ' the optional button and its separator appearing or disappearing together.
            If AppModule.ActiveConfig(CType(0, AppConstants.SettingKey)) = False Then
                ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            End If
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            If AppModule.ActiveConfig(CType(0, AppConstants.SettingKey)) = False Then
                CommandStrip.Items.Add(New ToolStripSeparator())
            End If
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._pb Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ' Only the button depends on the setting here. The separator after it is added in
            ' either case.
            If AppModule.ActiveConfig(CType(0, AppConstants.SettingKey)) = False Then
                ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            End If
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._Su Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria.SupplierColumn Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._88 Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        ElseIf CurrentState = Criteria._us Then
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        Else
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
            CommandStrip.Items.Add(New ToolStripSeparator())
            ' Only _IS and _31 get one extra button and separator before the last helper button.
            If CurrentState = Criteria._IS Or CurrentState = Criteria._31 Then
                ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
                CommandStrip.Items.Add(New ToolStripSeparator())
            End If
            ExcelExportHelper.AddToolbarButton(CommandStrip, 0)
        End If

        ' This button is added whatever the state. Its Tag converts to 0, which
        ' OnToolStripItemClicked has no case for, so a click on it goes to ProcessCommand(0).
        ' Right alignment keeps it at the far end of the strip, apart from the state buttons.
        button = New ToolStripButton("", Resources2.ImageResource21)
        With button
            .Tag = CType(0, AppConstants.ActionKind)
            .Alignment = ToolStripItemAlignment.Right
            .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            .TextImageRelation = TextImageRelation.ImageAboveText
        End With
        CommandStrip.Items.Add(button)
        CommandStrip.ResumeLayout()
    End Sub

    Private Sub ClearRecordsFilter(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
        ' An empty RowFilter shows every row of the current view again. Any error from the view is
        ' ignored.
        Try
            _dataView.RowFilter = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks the two combo texts in order, after trimming. The first empty one gets a message and
    ''' focus, and nothing is saved. When both are filled, the code is stored in the layout record
    ''' for this table and sort key, and the store is persisted.
    ''' </summary>
    Private Sub SaveChanges(ByVal sender As Object, ByVal e As EventArgs) Handles SetDefaultButton.Click
        Dim store As XmlTableStore
        Dim record As TypedDataRow
        Dim sCode As String = Trim(FieldCombo.Text)

        If sCode = "" Then
            AppModule.ShowMessage("É NECESSÁRIO INSERIR Um CÓDIGO!", MsgBoxStyle.Information, AppModule.DefaultCaption)
            FieldCombo.Focus()
            Exit Sub
        End If

        If Trim(OperatorCombo.Text) = "" Then
            AppModule.ShowMessage("É NECESSÁRIO PREENCHER O CAMPO DESCRIÇÃO!", MsgBoxStyle.Information, AppModule.DefaultCaption)
            OperatorCombo.Focus()
            Exit Sub
        End If

        store = ExcelExportHelper.ReportConfigs(TableName).Config
        record = store.FindRecordByColumn(_tableName, SortOrder)
        ' With no stored record for this table and sort key there is nothing to write into, so the
        ' method stops after the message.
        If record Is Nothing Then
            AppModule.ShowMessage("É NECESSÁRIO PREENCHER O FORMULÁRIO!", MsgBoxStyle.Information, AppModule.DefaultCaption)
            Exit Sub
        End If

        ' The trimmed code is followed by the selected index as text, for example index 2 appends
        ' 2. When nothing is selected, SelectedIndex is -1 and nothing is appended.
        record("") = sCode & "" & IIf(OperatorCombo.SelectedIndex >= 0, Trim(CStr(OperatorCombo.SelectedIndex)), "")
        store.SaveDataSet()

        ' Runs only after SaveDataSet, so any list windows that reload see the stored value.
        ExcelExportHelper.RefreshListWindows(False)
    End Sub

    ''' <summary>
    ''' Builds a query from a field, table and description chosen by CurrentState, plus the caller's
    ''' condition. It fills a table from Criteria's connection and joins the first column of every
    ''' row into the result. Errors, an unsupported state and an empty result are collected in
    ''' sString and thrown only after cleanup at Finally0.
    ''' </summary>
    Private Function LookUpValue(ByVal condition As String) As String
        Dim sString As String
        Dim sSql As String
        Dim _ADO As OleDb.OleDbConnection = Nothing
        Dim ADO As OleDb.OleDbDataAdapter = Nothing
        Dim Table As TypedDataTable = Nothing
        Dim sResult As String = ""
        Dim sField As String = ""
        Dim sTable As String = ""
        Dim sDesc As String = ""

        If CurrentState = Criteria._q1 Then
            sField = ""
            sTable = ""
            sDesc = ""
        ElseIf CurrentState = Criteria._pb Then
            sField = ""
            sTable = ""
            sDesc = ""
        ElseIf CurrentState = Criteria._Su Then
            sField = ""
            sTable = ""
            sDesc = ""
        Else
            sString = "" & CStr(CurrentState)
            GoTo Finally0
        End If

        sSql = "" & sField & "" & sTable & "" & condition
        sResult = ""
        sString = ""
        _ADO = Criteria.Connection

        Table = Nothing
        ADO = Nothing
        Try
            ' Fill opens the connection itself when it is closed and closes it again afterwards,
            ' so the caller's connection is left as it was found.
            ADO = New OleDb.OleDbDataAdapter(sSql, _ADO)
            Table = New TypedDataTable
            ADO.Fill(Table)
        Catch ex As Exception
            ' The failure is turned into a message and thrown at the end, after the adapter and
            ' table are disposed, instead of leaving the Catch directly.
            sString = "" & ex.Message
            GoTo Finally0
        End Try

        ' No matching rows counts as a failure. The message includes this state's description and
        ' is thrown after cleanup.
        If Table.Rows.Count = 0 Then
            sString = "" & sDesc & ""
            GoTo Finally0
        End If

        ' Each row adds its first column, wrapped in the same literal text, so the join keeps the
        ' row order of the query.
        For Each rowT As TypedDataRow In Table.Rows
            sResult = CStr(sResult & "" & rowT(0) & "")
        Next
        ' Mid from position 2 drops the first character of the joined text, for example xABC
        ' becomes ABC. The field name is then put in front.
        sResult = sField & "" & Mid(sResult, 2) & ""

' Every path reaches this label: success falls through, and each error jumps here. Disposal
' therefore always happens before the result is returned or the exception thrown.
Finally0:
        If Table IsNot Nothing Then
            Table.Dispose()
            Table = Nothing
        End If
        If ADO IsNot Nothing Then
            ADO.Dispose()
            ADO = Nothing
        End If
        ' The connection belongs to Criteria, so only the local reference is dropped and the
        ' connection itself is not disposed here.
        If _ADO IsNot Nothing Then
            _ADO = Nothing
        End If
        ' A non-empty message means one of the failure paths above was taken. In that case the
        ' caller gets an exception and never a partial result.
        If sString <> "" Then
            Throw New Exception(sString)
        End If
        LookUpValue = sResult
    End Function

End Class
