' Switches the workbook between an editing view and a protected view, and offers helpers for
' releasing sheet slots, fitting program shapes to cells and adding missing defined names. The
' default property's setter changes every present sheet, the command button, window display,
' calculation mode and the ribbon, then reports collected failures. Its getter reads protection
' from the sheet in _commandItems(0) and brings the other sheets and the button into line with it.
' Option Compare Text makes every string comparison here case-insensitive, including the
' empty-string checks on errors and message.
Option Compare Text

Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi.Enums

Partial Friend Class CaseInsensitiveMatchers

#Region "Categories Types"

    ''' <summary>
    ''' True means the editing view. The setter applies it, and the getter reports it as the inverse
    ''' of the primary sheet's protection; skipSync only affects the getter.
    ''' </summary>
    Friend Default Property Item(ByVal skipSync As Boolean) As Boolean
        Set(ByVal value As Boolean)

            Dim wasUpdating As Boolean
            Dim slot As ComInteropHelpers
            ' The setter covers three kinds, while the getter's list leaves out kind 0 because
            ' that sheet is its reference.
            Dim kinds() As Integer = New Integer(2) {8, AppConstants.ExportKind.Details, 0}
            Dim errors As String = ""

            Try
                wasUpdating = ExcelExportHelper.ExcelApplication.ScreenUpdating
                If wasUpdating Then
                    ExcelExportHelper.ExcelApplication.ScreenUpdating = False
                End If

                ' Before leaving editing, each present sheet loses selection and its tracker
                ' rescans the rows and protects them. Failures are collected rather than thrown, so
                ' every kind is tried and the view switch still completes.
                If Not value Then
                    ' Leaving editing turns off selection on each present sheet and reloads its
                    ' tracker. One sheet's failure is appended to errors, so the remaining kinds
                    ' and the view switch still run.
                    For index As Integer = 0 To kinds.Length - 1
                        slot = GetSlot(CShort(kinds(index)))
                        If slot.ResolvedSheet IsNot Nothing Then
                            If slot.SelectionEnabled Then
                                slot.SelectionEnabled = False
                            End If
                            Try
                                slot.Tracker.LoadMatches(True)
                            Catch ex As System.Exception
                                errors = errors & IIf(errors = "", "", "")
                                errors = errors & AppModule.FormatErrorMessage(_activeIndex, ex, "", True)
                            End Try
                            slot = Nothing
                        End If
                    Next
                End If

                Try
                    ' The button is only touched when this late-bound read on the active sheet is
                    ' positive. Any exception here, or from the button, sets _commandButton to
                    ' Nothing, so later calls skip it.
                    If CallByName(CallByName(_workbook.ActiveSheet, "", CallType.Get), "", CallType.Get) > 0 Then

                        If _commandButton IsNot Nothing AndAlso _commandButton.Enabled Then
                            If Not value Then
                                ' Execute runs only when the state disagrees with the target view:
                                ' down while leaving editing, up while entering it. A button
                                ' already in step is left alone.
                                If _commandButton.State = MsoButtonState.msoButtonDown Then
                                    _commandButton.Execute()
                                End If
                            Else
                                If _commandButton.State = MsoButtonState.msoButtonUp Then
                                    _commandButton.Execute()
                                End If
                            End If
                        End If
                    End If

                Catch ex As System.Exception

                    _commandButton = Nothing

                End Try

                Dim activeWindow As NetOffice.ExcelApi.Window = ExcelExportHelper.ExcelApplication.ActiveWindow
                ' Headings and gridlines are shown only in the editing view.
                activeWindow.DisplayHeadings = value
                activeWindow.DisplayGridlines = value

                If Not value Then
                    With ExcelExportHelper.ExcelApplication
                        ' Leaving editing always ends with automatic calculation, whatever mode
                        ' was set before.
                        If .Calculation <> XlCalculation.xlCalculationAutomatic Then
                            .Calculation = XlCalculation.xlCalculationAutomatic
                        End If
                    End With
                End If

                For position As Integer = 0 To kinds.Length - 1
                    If GetSlot(CShort(kinds(position))).ResolvedSheet IsNot Nothing Then
                        ' Presence is checked through GetSlot, but the flag is written on
                        ' _commandItems indexed by the kind value. Selection ends up enabled when
                        ' leaving editing and disabled when entering it.
                        _commandItems(kinds(position)).SelectionEnabled = Not value
                    End If
                Next

                If AppModule.RibbonUi IsNot Nothing Then
                    AppModule.RibbonUi.Invalidate()
                End If

                ' Collected tracker failures surface only after every view change above has been
                ' applied.
                If errors <> "" Then
                    Throw New ApplicationException(errors)
                End If

            Catch ex As System.Exception
                Throw
            Finally
                ' If screen updating was on at entry, it is switched back on here, even when an
                ' exception is propagating.
                If wasUpdating <> ExcelExportHelper.ExcelApplication.ScreenUpdating Then
                    ExcelExportHelper.ExcelApplication.ScreenUpdating = True
                End If
            End Try

        End Set
        Get

            Dim sheet As NetOffice.ExcelApi.Worksheet
            Dim kinds() As Integer = New Integer(1) {8, AppConstants.ExportKind.Details}
            ' The primary sheet is read unconditionally, so it must already be resolved. For
            ' example, if it is protected, the property returns False.
            Dim isProtected As Boolean = _commandItems(0).ResolvedSheet.ProtectContents

            ' With skipSync, only the protection read happens and nothing else is changed.
            If skipSync Then
                Return Not isProtected
            End If

            For Each kind As AppConstants.ExportKind In kinds
                sheet = _commandItems(kind).ResolvedSheet
                ' A sheet whose protection differs from the primary one gets SelectionEnabled set
                ' to the primary's protection flag.
                If sheet IsNot Nothing AndAlso sheet.ProtectContents <> isProtected Then
                    _commandItems(kind).SelectionEnabled = isProtected
                End If
            Next

            Try
                If CallByName(CallByName(_workbook.ActiveSheet, "", CallType.Get), "", CallType.Get) > 0 Then

                    If _commandButton IsNot Nothing AndAlso _commandButton.Enabled Then
                        If isProtected Then
                            If _commandButton.State = MsoButtonState.msoButtonDown Then
                                _commandButton.Execute()
                            End If
                        End If
                        If Not isProtected Then
                            If _commandButton.State = MsoButtonState.msoButtonUp Then
                                _commandButton.Execute()
                            End If
                        End If
                    End If
                End If

            Catch ex As System.Exception

                _commandButton = Nothing

            End Try

            Return Not isProtected

        End Get
    End Property
#End Region

    ''' <summary>
    ''' Resets the Data, Summary and Details slots, then activates either the Worksheet passed in or
    ''' the sheet of the slot whose kind number is passed. Any failure during activation is
    ''' swallowed.
    ''' </summary>
    Public Sub ReleaseSheet(ByVal source As Object)

        Dim kinds() As AppConstants.ExportKind = New AppConstants.ExportKind(2) {AppConstants.ExportKind.Data, AppConstants.ExportKind.Summary, AppConstants.ExportKind.Details}
        For index As Integer = 0 To kinds.Length - 1
            GetSlot(CShort(kinds(index))).Reset()
        Next

        Try
            Dim sheet As NetOffice.ExcelApi.Worksheet
            If source.GetType() Is GetType(NetOffice.ExcelApi.Worksheet) Then
                sheet = CType(source, NetOffice.ExcelApi.Worksheet)
            Else
                ' Any source that is not a Worksheet is converted with CShort, so it must be
                ' numeric.
                sheet = GetSlot(CShort(source)).ResolvedSheet
            End If
            sheet.Activate()

        Catch ex As System.Exception

        End Try


    End Sub

#Region "Update Categories"
    ''' <summary>
    ''' No return type is declared, so the Boolean result is returned as an Object. It is True when
    ''' at least one shape name starts with the program title plus suffix; StrComp with Text
    ''' compares them case-insensitively.
    ''' </summary>
    Private Function TryAlignShapes(ByVal sheet As NetOffice.ExcelApi.Worksheet)

        Dim suffix As String = ""
        Dim cellRange As NetOffice.ExcelApi.Range
        Dim prefixLength As Integer = Len(ExcelExportHelper.ProgramTitle & suffix)
        Dim margin As Decimal = 0.1
        Dim shp As NetOffice.ExcelApi.Shape
        Dim found As Boolean = False

        For Each shp In sheet.Shapes
            If StrComp(Left(shp.Name, prefixLength), ExcelExportHelper.ProgramTitle & suffix, CompareMethod.Text) = 0 Then
                found = True
                cellRange = shp.TopLeftCell.MergeArea
                If shp.Top <> cellRange.Top + margin Then
                    ' The shape is fitted inside its top-left cell's merge area, inset by the
                    ' margin on every side. For example, an area at Top 20, Left 50, Width 100,
                    ' Height 30 gives a shape at 20.1, 50.1, 99.8, 29.8. Each property is written
                    ' only when it differs.
                    shp.Top = cellRange.Top + margin
                End If
                If shp.Left <> cellRange.Left + margin Then
                    shp.Left = cellRange.Left + margin
                End If
                If shp.Width <> cellRange.Width - margin * 2 Then
                    shp.Width = cellRange.Width - margin * 2
                End If
                If shp.Height <> cellRange.Height - margin * 2 Then
                    shp.Height = cellRange.Height - margin * 2
                End If
            End If
        Next
        Return found
    End Function
#End Region

    ''' <summary>
    ''' Asks the user whether to add missing defined names, then adds them and writes a formula. It
    ''' stops early if the first name check fails or if the SkipNamePrompt setting is true.
    ''' </summary>
    Private Sub ConfirmAndSaveWorkbook()

        Dim needsFirstName As Boolean
        Dim needsSecondName As Boolean
        Dim message As String
        Dim target As NetOffice.ExcelApi.Range
        Dim answer As Integer
        Dim row As Integer
        Dim column As Integer
        Dim primary As ComInteropHelpers = _commandItems(0)

        If Not primary.HasDefinedName("") Then
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Return
        End If

        If CBool(AppModule.ActiveConfig(AppConstants.SettingKey.SkipNamePrompt)) Then
            Return
        End If

        message = ""
        needsFirstName = False
        needsSecondName = False

        If Not primary.HasDefinedName("") Then
            message = message & IIf(message = "", "", "") & ""
            needsFirstName = True
        End If

        If Not primary.HasDefinedName("") Then
            message = message & IIf(message = "", "", "") & ""
            needsSecondName = True
        End If

        ' When no name is missing, the prompt is still shown if the checked cell has no formula.
        If message = "" Then
            target = primary.ResolvedSheet.Range("")
            If CBool(target.HasFormula) Then
                Return
            End If
            message = ""
        End If

        message = "" & AppModule.DefaultCaption & "" & message
        message = message & "" & AppModule.DefaultCaption & ""
        answer = AppModule.ShowMessage(message, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, AppModule.DefaultCaption)
        ' No returns without changes. Cancel stores True under a setting key before returning.
        ' Only Yes goes on to alter the workbook.
        If answer = MsgBoxResult.No Then
            Return
        End If
        If answer = MsgBoxResult.Cancel Then
            AppModule.ActiveConfig(CType(CInt(""), AppConstants.SettingKey)) = True
            Return
        End If

        row = 1
        column = 1

        If needsFirstName Then
            ' Both lookups start from row 1, column 1. The found range's Address string becomes
            ' the new name's reference.
            target = FindRange(primary.ResolvedSheet, row, column)
            _workbook.Names.Add("", target.Address)
        End If

        If needsSecondName Then
            target = FindRange(primary.ResolvedSheet, row, column)
            _workbook.Names.Add("", target.Address)
        End If

        ' After any names are added, a formula is always written to this cell.
        target = primary.ResolvedSheet.Range("")
        target.Formula = ""

    End Sub


End Class
