' Copies one worksheet of the workbook and reworks the copy: an older copy is first renamed aside
' with a time stamp, selected sheet-level names are cleared and deleted, and the remaining ones
' are moved to workbook scope. Formulas, cell text and shapes are then edited, and follow-up steps
' run. Process drives the whole sequence and calls RebuildNames for the name move. Excel settings
' are pushed before the edits and popped in the Finally block. Option Compare Text makes InStr,
' StrComp, Replace and the = operator on strings in this file ignore case.
Option Compare Text

Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Partial Class CaseInsensitiveMatchers

    ''' <summary>
    ''' Asks for confirmation twice, so the user can stop before anything changes and again before
    ''' an existing sheet is renamed.
    ''' </summary>
    Public Sub Process()
        If AppModule.ShowMessage("", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.No Then Exit Sub

        Dim shapeNames() As String = {"", "", ""}
        Dim namesToClear() As String = {"", "", "", "", "", "", "", "", "", ""}

        Dim sheet As Worksheet = Nothing
        Try
            sheet = CType(_workbook.Worksheets(""), Worksheet)
        Catch ex As Exception
        End Try

        If sheet IsNot Nothing Then
            If AppModule.ShowMessage("", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.No Then Exit Sub
            ' Appends the current time, formatted by the pattern, to the existing sheet's name, so
            ' that sheet is kept rather than replaced.
            sheet.Name = sheet.Name & "" & Format(Now, "")
        End If
        ' Reset so that a failed second lookup leaves Nothing and the check below stops the run.
        sheet = Nothing

        Try
            sheet = CType(_workbook.Worksheets(""), Worksheet)
        Catch ex As Exception
        End Try

        If sheet Is Nothing Then
            AppModule.ShowMessage("", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Exit Sub
        End If

        Dim newSheet As Worksheet = Nothing
        Try
            ' Set so that shapes on the source sheet are copied along with its cells.
            ExcelExportHelper.ExcelApplication.CopyObjectsWithCells = True
            ' Copying a sheet before itself places the copy in front of the original, and Excel
            ' makes the copy active, which the next line relies on.
            sheet.Copy(sheet)
            newSheet = CType(_workbook.ActiveSheet, Worksheet)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
            Exit Sub
        End Try

        Try
            newSheet.Name = ""
            ' These settings stay in force until PopState in the Finally block restores the
            ' previous ones.
            ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Calculation, XlCalculation.xlCalculationManual),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.CopyObjectsWithCells, True),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, False)})
            ExcelExportHelper.CloseOpenWindows(_activeIndex, _batchName, True)

            AppModule.InvokeOnMainForm("")
            RefreshData()

            ' Each listed name has its referenced range cleared and is then deleted. A name that
            ' is missing makes Item throw, and the empty Catch skips just that name.
            For i As Integer = 0 To namesToClear.Length - 1
                Try
                    Dim nameItem As Name = Nothing
                    nameItem = newSheet.Names.Item(namesToClear(i), Nothing, Nothing)
                    If nameItem IsNot Nothing Then
                        newSheet.Range(nameItem.RefersTo).Clear()
                        nameItem.Delete()
                    End If
                Catch ex As Exception
                End Try
            Next

            AppModule.InvokeOnMainForm("")
            RebuildNames(newSheet, "", "", {"", ""}, {"", ""})

            AppModule.InvokeOnMainForm("")
            ' SpecialCells raises an error when the used range holds no formula cells, and control
            ' then goes to the outer Catch, skipping the remaining steps.
            For Each cell As Range In newSheet.UsedRange.SpecialCells(XlCellType.xlCellTypeFormulas)
                If CBool(cell.HasFormula) Then
                    ' Array formulas are read and written through FormulaArray so the cell keeps
                    ' its array form.
                    If CBool(cell.HasArray) Then
                        cell.FormulaArray = Replace(CStr(cell.FormulaArray), "", "")
                    Else
                        cell.Formula = Replace(CStr(cell.Formula), "", "")
                    End If
                End If
            Next

            AppModule.InvokeOnMainForm("")
            newSheet.UsedRange.Replace("", "")

            For i As Integer = 0 To shapeNames.Length - 1
                Try
                    Dim shapeItem As Shape = newSheet.Shapes.Item(shapeNames(i))
                    If shapeItem IsNot Nothing Then
                        shapeItem.Delete()
                    End If
                Catch ex As Exception
                End Try
            Next

            AppModule.InvokeOnMainForm("")
            Dim formulaNames() As String = {""}
            Dim formulaSources() As String = {""}
            Dim formulaTargets() As String = {""}
            Dim formulaText As String = ""
            formulaText = BuildFormulaText(newSheet, formulaNames, formulaSources, formulaTargets)
            ' Any text returned is reported as an error, but processing continues.
            If formulaText <> "" Then
                AppModule.FormatErrorMessage(_activeIndex, New Exception(formulaText), "", False)
            End If

            Dim slot = GetSlot(0)
            ' The workbook name is added only when the slot lacks it, and it points at the address
            ' FindRange returns for row 1, column 1.
            If Not slot.HasDefinedName("") Then
                Try
                    Dim targetRange As Range = FindRange(slot.ResolvedSheet, 1, 1)
                    _workbook.Names.Add("", "" & targetRange.Address)
                Catch ex As Exception
                    AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
                End Try
            End If
            slot = Nothing

            AppModule.InvokeOnMainForm("")
            ' Every argument here is taken from index 8 of its array, matching the slot number.
            GetSlot(8).Run(_activeIndex, _batchName, 8, _workbook, _excludedNames2(8), _excludedSheetNames(8), _commandNames(8))
            ReleaseSheet(newSheet)
            AppModule.InvokeOnMainForm("")

            ' Calculation was switched to manual by the pushed state, so formulas are recalculated
            ' explicitly before the shape text is updated.
            ExcelExportHelper.ExcelApplication.Calculate()

            For Each shapeItem As Shape In newSheet.Shapes
                ReplaceTextInShapes(shapeItem, "")
            Next

        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
        Finally
            ' Runs on success and on error alike, so the ribbon is refreshed and the pushed Excel
            ' settings are popped either way.
            AppModule.InvokeOnMainForm("")
            If AppModule.RibbonUi IsNot Nothing Then
                AppModule.RibbonUi.InvalidateControl(AppModule.RemoteAddress)
            End If
            ExcelExportHelper.ApplicationStates.PopState()
        End Try

        AppModule.ShowMessage("", MsgBoxStyle.OkOnly, AppModule.DefaultCaption)

    End Sub
    ''' <summary>
    ''' Moves sheet-scoped names whose text starts with the sheet prefix to workbook scope under
    ''' targetPrefix. The two suffix arrays are read in parallel by index, so they need equal
    ''' length.
    ''' </summary>
    Private Sub RebuildNames(ByVal wks As Worksheet, sheetSuffix As String, targetPrefix As String,
                                    ByVal sourceSuffixes() As String, ByVal targetSuffixes() As String)


        If wks Is Nothing Then Exit Sub

        Dim sheetPrefix As String = wks.Name
        ' A sheet name containing the searched text is wrapped before being used as a prefix.
        If InStr(sheetPrefix, "") <> 0 Then sheetPrefix = "" & sheetPrefix & ""

        sheetPrefix = sheetPrefix & "" & sheetSuffix

        Dim prefixLength As Integer = Len(sheetPrefix)

        Dim matchingNames As New List(Of String)
        For Each nameItem As Name In wks.Names
            ' Names whose RefersTo contains the searched text are left on the sheet.
            If InStr(CStr(nameItem.RefersTo), "") = 0 Then
                Dim nameText As String = nameItem.Name
                If StrComp(Left(nameText, prefixLength), sheetPrefix) = 0 Then matchingNames.Add(nameText)
            End If
        Next

        ' Nothing to move when no name matches.
        If matchingNames.Count < 1 Then Exit Sub

        Dim bookName As Name

        For Each nameText As String In matchingNames

            Dim newName As String = ""

            If sourceSuffixes IsNot Nothing Then
                For i2 = 0 To targetSuffixes.Length - 1
                    If StrComp(nameText, sheetPrefix & sourceSuffixes(i2)) = 0 Then
                        newName = targetPrefix & targetSuffixes(i2)
                        Exit For
                    End If
                Next
            End If

            ' Without a suffix match, the part after the prefix is kept. If the prefix has 6
            ' characters and the name is that prefix followed by Total (11 characters), Right
            ' takes 11 - 6 = 5 characters, giving targetPrefix & "Total".
            If newName = "" Then newName = targetPrefix & Right(nameText, Len(nameText) - Len(sheetPrefix))

            Try
                bookName = Nothing
                bookName = _workbook.Names.Item(newName, Nothing, Nothing)
                ' An existing workbook name with the new text is removed first, so Add sets a
                ' fresh reference. A missing name throws and is ignored.
                If bookName IsNot Nothing Then bookName.Delete()
            Catch ex As Exception
            End Try

            Try
                bookName = wks.Names.Item(nameText, Nothing, Nothing)
                ' The sheet-level name is deleted only after Add succeeds. If Add fails, it stays
                ' on the sheet.
                _workbook.Names.Add(newName, bookName.RefersTo)
                bookName.Delete()
            Catch ex As Exception
            End Try

        Next

    End Sub

End Class
