' Option Compare Text makes every string comparison in this file ignore case, including the
' Replace calls and the dictionary prefix checks. The class keeps its workbook state in shared
' fields: _workbook, _activeIndex for error formatting, _commandItems for sheet lookup, and the
' _excludedNames tables. One method matches a sheet name to an ExportKind. Another runs a fixed
' sequence of upgrade steps and restores the workbook's flag and saved state afterwards. Others
' rename a sheet and re-point its defined names and formulas, reset actions and hyperlinks on
' prefixed shapes, and re-create a single defined name.
Option Compare Text

Imports NetOffice.ExcelApi.Enums

Partial Friend Class CaseInsensitiveMatchers

    ''' <summary>
    ''' Returns the first kind from First to Last whose entry in _excludedNames2 or
    ''' _excludedSheetNames equals the sheet name. If a match is found for First and for a later
    ''' kind, First is returned because the loop exits on the first hit.
    ''' </summary>
    Private Function ResolveSheetState(ByVal source As Object) As AppConstants.ExportKind

        Dim result As AppConstants.ExportKind
        Dim sheet As NetOffice.ExcelApi.Worksheet
        Dim sheetName As String

        ' With no source, the workbook field is used, so the check applies to the active sheet.
        If source Is Nothing Then
            source = Me._workbook
        End If
        If TypeOf source Is NetOffice.ExcelApi.Workbook Then
            ' If the active sheet is not a Worksheet, such as a chart sheet, this CType throws
            ' InvalidCastException instead of yielding Nothing.
            sheet = CType(CType(source, NetOffice.ExcelApi.Workbook).ActiveSheet, NetOffice.ExcelApi.Worksheet)
        Else
            sheet = CType(source, NetOffice.ExcelApi.Worksheet)
        End If
        If sheet Is Nothing Then
            Throw New Exception("")
        End If
        sheetName = sheet.Name
        ' -1 lies outside First..Last, so it tells callers that no kind matched.
        result = CType(-1, AppConstants.ExportKind)
        For kind As AppConstants.ExportKind = AppConstants.ExportKind.First To AppConstants.ExportKind.Last
            If StrComp(sheetName, Me._excludedNames2(kind), CompareMethod.Text) = 0 OrElse StrComp(sheetName, Me._excludedSheetNames(kind), CompareMethod.Text) = 0 Then
                result = kind
                Exit For
            End If
        Next
        Return result

    End Function

    ''' <summary>
    ''' Runs four steps in a fixed order, each in its own Try so that one failure doesn't stop the
    ''' rest. Messages are joined with vbLf and thrown together at the end. For example, if
    ''' UpdateWorkbook and FinishWorkbook both fail, one exception carries both messages.
    ''' </summary>
    Private Sub RunCleanupSteps()

        Dim previousFlag As Boolean
        Dim wasSaved As Boolean
        Dim errors As String = ""
        If LoadValue(AppConstants.SettingKey2.CleanupState) = "" Then
            Exit Sub
        End If
        ' Captures the default property value and Saved before the steps change them, so both can
        ' be compared afterwards.
        previousFlag = Me(False)
        wasSaved = Me._workbook.Saved
        Try
            Me.PrepareWorkbook()
        Catch ex As Exception
            errors = errors & vbLf & AppModule.FormatErrorMessage(Me._activeIndex, ex, "", True)
        End Try
        Try
            Me.UpdateWorkbook()
        Catch ex As Exception
            If errors <> "" Then
                errors = errors & vbLf
            End If
            errors = errors & AppModule.FormatErrorMessage(Me._activeIndex, ex, "", True)
        End Try
        Try
            Me.EnsureSetup()
        Catch ex As Exception
            If errors <> "" Then
                errors = errors & vbLf
            End If
            errors = errors & AppModule.FormatErrorMessage(Me._activeIndex, ex, "", True)
        End Try
        Try
            Me.FinishWorkbook()
        Catch ex As Exception
            If errors <> "" Then
                errors = errors & vbLf
            End If
            errors = errors & AppModule.FormatErrorMessage(Me._activeIndex, ex, "", True)
        End Try

        ' A failure while restoring the flag is swallowed and never added to the collected errors.
        Try
            If previousFlag <> Me(False) Then
                Me(False) = previousFlag
            End If
        Catch ex As Exception
        End Try

        Try
            ' Saves only if the steps changed Saved. For example, True before and False after
            ' leads to Save, and so does False before and True after.
            If wasSaved <> Me._workbook.Saved Then
                Me._workbook.Save()
            End If
        Catch ex As Exception
            If errors <> "" Then
                errors = errors & vbLf
            End If
            errors = errors & AppModule.FormatErrorMessage(Me._activeIndex, ex, "", True)
        End Try
        If errors <> "" Then
            Throw New Exception(errors)
        End If

    End Sub
    ''' <summary>
    ''' Finds a worksheet and exits quietly if it is missing or if a given defined name already
    ''' exists. Otherwise it unprotects the workbook structure, renames the sheet, re-creates
    ''' prefixed names under a new prefix and rewrites formulas on that sheet.
    ''' </summary>
    Private Sub RefreshSheetRanges()

        Dim nameText As String
        Dim listedNames As New System.Collections.Generic.List(Of String)
        Dim wasProtected As Boolean = False

        Dim sheet As NetOffice.ExcelApi.Worksheet
        Dim existingName As NetOffice.ExcelApi.Name

        Try

            sheet = CType(Me._workbook.Worksheets(""), NetOffice.ExcelApi.Worksheet)
            If sheet Is Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        existingName = Nothing
        Try
            existingName = Me._workbook.Names.Item("", Nothing, Nothing)
            If existingName IsNot Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        Try
            If Me._workbook.ProtectStructure Then
                Try
                    Me._workbook.Unprotect()
                Catch ex As Exception
                    Throw New Exception("", ex)
                End Try
                wasProtected = True
            End If
            ' Manual calculation prevents a recalculation after each edit; the Finally always
            ' switches back to automatic, whatever the mode was before.
            ExcelExportHelper.ExcelApplication.Calculation = XlCalculation.xlCalculationManual

            sheet.Name = ""

            ExcelExportHelper.ExcelApplication.Calculate()
            ' Names are first copied into a list because the loop below adds to and deletes from
            ' Names, and doing that while enumerating the live collection would change it.
            For Each existingName In Me._workbook.Names
                nameText = existingName.Name
                If StrComp(Left(nameText, 5), "", CompareMethod.Text) = 0 Then
                    listedNames.Add(nameText)
                End If
            Next

            If listedNames.Count > 0 Then
                For Each listedName As String In listedNames
                    existingName = Me._workbook.Names.Item(listedName, Nothing, Nothing)
                    ' Mid(…, 6) drops the first five characters, so a nine-character name keeps
                    ' its last four after the new prefix.
                    Me._workbook.Names.Add("" & Mid(listedName, 6), existingName.RefersTo)
                    existingName.Delete()
                Next
            End If
            Dim cell As NetOffice.ExcelApi.Range
            Dim target As NetOffice.ExcelApi.Range = Nothing
            Dim isMerged As Boolean
            ' SpecialCells raises an error when the used range has no formulas, and the outer
            ' Catch then ends the pass.
            For Each cell In sheet.UsedRange.SpecialCells(XlCellType.xlCellTypeFormulas)

                isMerged = False

                Try
                    isMerged = CBool(cell.MergeCells)
                Catch ex As Exception
                End Try

                ' A merged area is unmerged and its formula is written into its top-left cell.
                If isMerged Then
                    cell.UnMerge()
                    target = cell.Cells(1, 1)
                Else
                    target = cell
                End If

                If CBool(cell.HasFormula) Then
                    ' Array formulas are written back through FormulaArray so that they stay array
                    ' formulas.
                    If CBool(cell.HasArray) Then
                        target.FormulaArray = Replace(CStr(cell.FormulaArray), "", "", 1, -1, CompareMethod.Text)
                    Else
                        target.Formula = Replace(CStr(cell.Formula), "=BC__", "", 1, -1, CompareMethod.Text)
                    End If
                End If
            Next

            Dim message As String = ""
            If wasProtected Then
                message = message & ""
            End If
            message = message & ""
            AppModule.ShowMessage(message, MsgBoxStyle.Information, AppModule.DefaultCaption)

        Catch ex As Exception

            ' Errors end the pass without being rethrown, while the Finally still restores
            ' calculation.
            AppModule.FormatErrorMessage(Me._activeIndex, ex, "", False)

        Finally
            ExcelExportHelper.ExcelApplication.Calculation = XlCalculation.xlCalculationAutomatic
        End Try

    End Sub
    Private Sub RemoveStaleShapes(ByVal targetWorkbook As NetOffice.ExcelApi.Workbook)
        ' For each command item's sheet, only shapes whose first six name characters match one of
        ' two prefixes are handled. An item whose ResolvedSheet throws is skipped.
        Dim lastIndex As Integer = Me._commandItems.Length - 1
        Dim index As Integer = 0
        While index <= lastIndex
            Dim sheet As NetOffice.ExcelApi.Worksheet = Nothing
            Try
                sheet = Me._commandItems(index).ResolvedSheet
            Catch ex As Exception
            End Try
            If sheet IsNot Nothing Then
                For Each shape As NetOffice.ExcelApi.Shape In sheet.Shapes
                    Dim namePrefix As String = Left(shape.Name, 6)
                    If StrComp(namePrefix, "", CompareMethod.Text) <> 0 AndAlso StrComp(namePrefix, "", CompareMethod.Text) <> 0 Then
                        Continue For
                    End If
                    ' Clears any assigned macro so that the shape acts through its hyperlink
                    ' instead.
                    If Trim(shape.OnAction.ToString()) <> "" Then
                        shape.OnAction = ""
                    End If
                    Dim link As NetOffice.ExcelApi.Hyperlink = Nothing
                    Try
                        link = shape.Hyperlink
                    Catch ex As Exception
                    End Try
                    If link IsNot Nothing Then
                        Dim currentLink As NetOffice.ExcelApi.Hyperlink = shape.Hyperlink
                        ' A type-1 link whose address already matches is left as is, and Continue
                        ' For also skips adding a new link.
                        If currentLink.Type = 1 AndAlso StrComp(currentLink.Address, "", CompareMethod.Text) = 0 Then
                            Continue For
                        End If
                        shape.Hyperlink.Delete()
                        currentLink = Nothing
                    End If
                    Dim tip As String = ""
                    Try
                        ' A lookup by the full shape name takes precedence over the six-character
                        ' prefix. If neither key exists, tip stays empty.
                        If Me._excludedNames.Contains(shape.Name) Then
                            tip = CStr(Me._excludedNames(shape.Name))
                        ElseIf Me._excludedNames.Contains(Left(shape.Name, 6)) Then
                            tip = CStr(Me._excludedNames(Left(shape.Name, 6)))
                        End If
                    Catch ex As Exception
                    End Try
                    sheet.Hyperlinks.Add(shape, "", "", tip)
                Next
            End If
            index += 1
        End While

    End Sub

    Private Sub EnsureSetup()
        ' Runs InitializeDefaults and then stores the very value the check compares against, so a
        ' later call skips initialization.
        If Not LoadValue(AppConstants.SettingKey2.SetupState) = "" Then
            InitializeDefaults()
            SaveValue(AppConstants.SettingKey2.SetupState, "")
        End If
    End Sub

    ''' <summary>
    ''' Reads a defined name's RefersTo, deletes the name, then adds it back with the same
    ''' reference. If the lookup or the read fails, it returns without changing anything.
    ''' </summary>
    Private Sub SaveNamedValue()

        Dim namedItem As NetOffice.ExcelApi.Name
        Try
            namedItem = Me._workbook.Names.Item("", Nothing, Nothing)

        Catch ex As Exception
            Exit Sub
        End Try
        Dim refersTo As String
        Try
            refersTo = CStr(namedItem.RefersTo)
            namedItem.Delete()
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            Me._workbook.Names.Add("", refersTo)

        Catch ex As Exception
        End Try
        namedItem = Nothing
    End Sub

    Public Property DisplayMode As Short

End Class
