' Opens the edit dialog that matches the grid's CurrentState, using either the passed row or a
' record looked up by a fixed default key. The dialog is shown modally. Afterwards the summary
' panel is refreshed unless the dialog reports it is attached. For the _q1 state, no dialog is
' shown: each selected grid row's record gets an InvoiceEditForm whose CanApplyStage receives the
' command. EnableEvents is pushed as False for the whole call, and any exception rolls back
' Criteria's changes before an error message appears.
Partial Class DataGridForm
    Inherits MainForm2

    ''' <summary>
    ''' The command is only used by the _q1 branch. When current is supplied, If(current, ...) uses
    ''' it and skips the lookup; the lookup runs only when current is Nothing.
    ''' </summary>
    Public Sub ProcessCommand(ByVal command As Short, Optional ByVal current As TypedDataRow = Nothing)

        Try
            ' The Finally block runs PopState on every exit, including the early Return and any
            ' exception.
            ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() { _
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False)})
            ' VB starts frm as Nothing, so a state with no case, or the empty PaymentColumn case, opens no
            ' dialog.
            Dim frm As DataEditForm

            ' Holds the record found for each selected row in the _q1 branch.
            Dim stIn As TypedDataRow

            Select Case CurrentState
                Case Criteria._us

                    frm = New ProductEditForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._us, "")))

                Case Criteria._31

                    ' The default lookup key differs by state: a Long -1 here, an Integer -1 for
                    ' the ColumnEditor states, and a string key elsewhere.
                    frm = New CustomerEditForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._31, -1L)))

                Case Criteria.SupplierColumn

                    frm = New SupplierEditForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria.SupplierColumn, "")))

                Case Criteria._Su

                    ' ColumnEditor also receives the state, so this one form type serves _Su, _Y3
                    ' and _4bA.
                    frm = New ColumnEditor(_formId, TableName, Criteria._Su, If(current, Criteria.LookupRecord(Criteria._Su, -1)))

                Case Criteria._Y3

                    frm = New ColumnEditor(_formId, TableName, Criteria._Y3, If(current, Criteria.LookupRecord(Criteria._Y3, -1)))

                Case Criteria._TL

                    frm = New CustomFieldsForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._TL, "")))

                Case Criteria._88

                    frm = New CustomFieldsForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._88, "")))

                Case Criteria.PaymentColumn

                Case Criteria._pb

                    frm = New CustomerEditForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._pb, "")))

                Case Criteria._c1

                    frm = New CustomerForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._c1, "")))

                Case Criteria._4bA

                    frm = New ColumnEditor(_formId, TableName, Criteria._4bA, If(current, Criteria.LookupRecord(Criteria._4bA, -1)))

                Case Criteria._q1

                    ' With no selected rows the loop does nothing; rows whose key finds no record
                    ' are skipped.
                    For Each rwk As DataGridViewRow In ItemGrid.SelectedRows

                        ' The key column name comes from CurrentState, which in this branch is
                        ' _q1.
                        stIn = Criteria.LookupRecord(Criteria._q1, rwk.Cells(Criteria.GetKeyColumnName(CurrentState)).Value)

                        If stIn IsNot Nothing Then

                            frm = New InvoiceEditForm(_formId, TableName, stIn)

                            ' These invoice forms are never shown; only CanApplyStage is called on
                            ' them.
                            frm.CanApplyStage(command)

                        End If

                    Next

                    ' Leaves before the dialog block, so RefreshSummaryPanel does not run for this state.
                    Return

                Case Criteria._YDA

                    frm = New CustomFieldsForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._YDA, "")))

                Case Criteria._vL

                    frm = New CustomFieldsForm(_formId, TableName, If(current, Criteria.LookupRecord(Criteria._vL, "")))

            End Select

            If frm IsNot Nothing Then

                With frm

                    frm.ShowDialog(Me)

                    ' RefreshSummaryPanel runs only when the closed dialog reports it is not attached.
                    If Not frm.IsAttached Then

                        RefreshSummaryPanel()

                    End If

                End With

                ' Dispose is called explicitly because a form closed after ShowDialog is hidden,
                ' not disposed.
                frm.Dispose()

            End If

        Catch ex As Exception

            ' Criteria's pending changes are rejected before the error is reported, with the
            ' message prefixed by "(_bA)".
            Criteria.RejectChangesAndClear()
            AppModule.ShowMessage("(_bA)" & ex.Message, MsgBoxStyle.Critical,
                AppModule.DefaultCaption)

        Finally

            ExcelExportHelper.ApplicationStates.PopState()

        End Try

    End Sub

End Class
