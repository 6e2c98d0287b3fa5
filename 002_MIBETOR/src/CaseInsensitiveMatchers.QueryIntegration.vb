' Runs an Excel integration on the workbook in `_workbook`. It first confirms with the user and
' renames any existing "Données ressources" sheet. It then requires a "Conversion" sheet and
' copies it. With Excel's screen updating, events, automatic calculation and alerts switched off,
' it reworks the copy in order: named ranges, formulas, workbook name targets, shapes, cell text
' and labels. It then runs slot 0 of `GetSlot`. `BuildFormulaText` renames and retitles label
' shapes and gathers their failures into one message. `Option Compare Text` makes this file's
' string comparisons, such as `errorText <> ""`, case-insensitive.
Option Compare Text

Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Partial Friend Class CaseInsensitiveMatchers

    Public Sub ExportSheets()
        Dim nameList() As String = {"Vérification données", "Données ressources", "Données directes", "Données indirectes", "Hors Chantier", "Arrivées_Départ", "No conformités", "Journalisation", "Paramètres", "", "", "", "", ""}
        Dim removedShapes() As String = {"", "", "", "", "", ""}
        Dim sourceSheet As NetOffice.ExcelApi.Worksheet = Nothing
        Dim exportSheet As NetOffice.ExcelApi.Worksheet = Nothing
        Dim shp As NetOffice.ExcelApi.Shape = Nothing
        Dim swapName As NetOffice.ExcelApi.Name
        Dim savedRefersTo As String
        Dim errorText As String

        If AppModule.ShowMessage("Cette macro utilise des données issues du PegaseWeb, avant de lancer l'intégration vérifié _que vous avez téléchargé les requêtes spécifiques à cactivité Helios10 : identification des erreurs de saisie - ressources non valorisés - Interviews .... Voulez-vous continuer ?", vbQuestion + vbYesNo, AppModule.DefaultCaption) = vbNo Then Return

        Try
            ' A missing sheet makes `Worksheets.Item` throw; the empty catch leaves `sourceSheet`
            ' as Nothing, which the next test reads as "no previous result".
            sourceSheet = CType(_workbook.Worksheets.Item("Données ressources"), NetOffice.ExcelApi.Worksheet)
        Catch ex As Exception
        End Try

        If sourceSheet IsNot Nothing Then
            If AppModule.ShowMessage("Attention n'avez-vous pas généré la requête avant de lancer cette action !", vbCritical + vbYesNo, AppModule.DefaultCaption) = vbNo Then Return
            ' Keeps the old sheet by appending text derived from `Now`, then cutting to 31
            ' characters, Excel's sheet-name limit; a 40-character result keeps only its first 31.
            sourceSheet.Name = Left(sourceSheet.Name & "" & Format(Now, ""), 31)
        End If
        sourceSheet = Nothing

        ' The default property is tried, set to True if False, then read again; if it still reads
        ' False the run stops before anything is copied.
        If Not Me(False) Then
            Me(False) = True
        End If
        If Not Me(False) Then
            AppModule.ShowMessage("", vbExclamation, AppModule.DefaultCaption)
            Return
        End If

        Try
            sourceSheet = CType(_workbook.Worksheets.Item("Conversion"), NetOffice.ExcelApi.Worksheet)
        Catch ex As Exception
        End Try

        If sourceSheet Is Nothing Then
            AppModule.ShowMessage("Attention n'avez-vous pas généré la requête avant de lancer cette action !", vbCritical, AppModule.DefaultCaption)
            Return
        End If

        Try
            ExcelExportHelper.ExcelApplication.CopyObjectsWithCells = True
            ' Passing the sheet as the Before argument puts the copy just before the original and
            ' makes it active, which the next line relies on to get the copy.
            sourceSheet.Copy(sourceSheet)
            exportSheet = CType(_workbook.ActiveSheet, NetOffice.ExcelApi.Worksheet)
        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "Erreur lors du traitement intégration vérifiez votre fichier :", False)
            Return
        End Try

        Try
            ' Every return above happens before this push, so only this Try needs the matching
            ' `PopState` in Finally, which restores the settings even on error.
            ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False), New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False), New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Calculation, XlCalculation.xlCalculationManual), New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.CopyObjectsWithCells, True), New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, False)})
            ExcelExportHelper.CloseOpenWindows(_activeIndex, _batchName, True)
            AppModule.InvokeOnMainForm("Mise en place des filtres  ...")
            RefreshData()
            exportSheet.Name = ""

            ' `Names.Item` throws for a name the copy lacks, and the outer catch skips it. The
            ' inner catch lets the name still be deleted when its range can't be unmerged or
            ' cleared.
            For nameIdx As Integer = 0 To nameList.Length - 1
                Try
                    Dim rangeName As NetOffice.ExcelApi.Name = Nothing
                    rangeName = exportSheet.Names.Item(nameList(nameIdx), Nothing, Nothing)
                    If rangeName IsNot Nothing Then
                        Try
                            Dim target As NetOffice.ExcelApi.Range = exportSheet.Range(rangeName.RefersTo)
                            target.UnMerge()
                            target.Clear()
                        Catch ex As Exception
                        End Try
                        rangeName.Delete()
                    End If
                Catch ex As Exception
                End Try
            Next

            AppModule.InvokeOnMainForm("Mise en place des formules Jour Full Time ... ")
            ' Calculation is manual under the pushed state, so formulas only refresh on explicit
            ' `Calculate` calls like this one.
            ExcelExportHelper.ExcelApplication.Calculate()
            RebuildNames(exportSheet, "Requete", "Donnée manquante", New String() {"Date de Fin", "UO"}, New String() {"Données absentes", "UO non renseignée"})
            AppModule.InvokeOnMainForm("Mise en place des formules BFC anomalie ... ")

            ' `SpecialCells` raises an error when the used range has no formula cells; the outer
            ' handler then reports it and the remaining steps are skipped.
            For Each cell As NetOffice.ExcelApi.Range In exportSheet.UsedRange.SpecialCells(XlCellType.xlCellTypeFormulas)
                If CBool(cell.HasFormula) Then
                    ' Array formulas must be read and written through `FormulaArray`; `Formula` is
                    ' used only for ordinary cells. Count -1 replaces every match, ignoring case.
                    If CBool(cell.HasArray) Then
                        cell.FormulaArray = Replace(CStr(cell.FormulaArray), "", "", 1, -1, CompareMethod.Text)
                        cell.FormulaArray = Replace(CStr(cell.FormulaArray), "", "", 1, -1, CompareMethod.Text)
                    Else
                        cell.Formula = Replace(CStr(cell.Formula), "", "", 1, -1, CompareMethod.Text)
                        cell.Formula = Replace(CStr(cell.Formula), "", "", 1, -1, CompareMethod.Text)
                    End If
                End If
            Next

            Dim nameIndex As Integer = 0
            ' Swaps the targets of two workbook names built from prefixes plus the same index, for
            ' 1, 2, 3 and so on. `Str(1)` gives " 1", hence the `Trim`. The first index where a
            ' lookup or assignment throws ends the loop; with names for 1 to 3, index 4 exits
            ' after three swaps.
            Do
                nameIndex += 1
                Try
                    swapName = _workbook.Names.Item("" & Trim(Str(nameIndex)), Nothing, Nothing)
                    Dim otherName As NetOffice.ExcelApi.Name = _workbook.Names.Item("" & Trim(Str(nameIndex)), Nothing, Nothing)
                    ' The first target is saved before being overwritten, so both sides of the
                    ' swap survive.
                    savedRefersTo = CStr(otherName.RefersTo)
                    otherName.RefersTo = swapName.RefersTo
                    swapName.RefersTo = savedRefersTo
                Catch ex As Exception
                    Exit Do
                End Try
            Loop

            AppModule.InvokeOnMainForm("Mise en place de la formule signature ... ")
            ExcelExportHelper.ExcelApplication.Calculate()

            For Each shp In exportSheet.Shapes
                ReplaceTextInShapes(shp, "")
            Next

            AppModule.InvokeOnMainForm("")
            ' Each `Replace` runs over the whole used range and sees the results of those before
            ' it, so their order matters.
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            exportSheet.UsedRange.Replace("", "")
            AppModule.InvokeOnMainForm("")

            For shapeIdx As Integer = 0 To removedShapes.Length - 1
                Try
                    ' `Shapes.Item` throws for an absent shape, so missing entries are skipped
                    ' without stopping the loop.
                    shp = exportSheet.Shapes.Item(removedShapes(shapeIdx))
                    If shp IsNot Nothing Then
                        shp.Delete()
                    End If
                Catch ex As Exception
                End Try
            Next

            ' The three arrays are parallel: index i gives the shape to find, its new name and its
            ' new text.
            Dim labelShapes() As String = {"", "", "", "", ""}
            Dim labelNames() As String = {"", "", "", "", ""}
            Dim labelTexts() As String = {"", "", "", "", ""}
            errorText = ""
            errorText = BuildFormulaText(exportSheet, labelShapes, labelNames, labelTexts)
            ' Label failures are reported together in one message but do not stop the run.
            If errorText <> "" Then
                AppModule.FormatErrorMessage(_activeIndex, New Exception(errorText), "", False)
            End If

            AppModule.InvokeOnMainForm("")
            GetSlot(CShort(0)).Run(_activeIndex, _batchName, 10, _workbook, _excludedNames2(0), _excludedSheetNames(0), _commandNames(0))
            AppModule.InvokeOnMainForm("")
            ReleaseSheet(exportSheet)

        Catch ex As Exception
            AppModule.FormatErrorMessage(_activeIndex, ex, "Erreur lors du traitement intégration vérifiez votre fichier 1:", False)
        Finally
            AppModule.InvokeOnMainForm("")
            ' Invalidating the ribbon makes it query its controls' state again after the run.
            If AppModule.RibbonUi IsNot Nothing Then AppModule.RibbonUi.Invalidate()
            ExcelExportHelper.ApplicationStates.PopState()
        End Try

        ' Shown even when the catch above reported an error, since that catch does not return.
        AppModule.ShowMessage("Le processus est terminé ", vbInformation, AppModule.DefaultCaption)
    End Sub

    ''' <summary>
    ''' Walks the arrays by index and silently skips shapes the sheet lacks. Each shape that fails
    ''' to be renamed or retitled adds a line to the result, joined by `vbLf`. So two failures give
    ''' two lines, and an empty string means none failed.
    ''' </summary>
    Private Function BuildFormulaText(ByVal sheet As NetOffice.ExcelApi.Worksheet, ByVal shapeNames() As String, ByVal newNames() As String, ByVal texts() As String) As String
        Dim result = ""
        Dim target As NetOffice.ExcelApi.Shape

        For idx = 0 To shapeNames.Length - 1

            Try
                target = sheet.Shapes.Item(shapeNames(idx))
            Catch ex As Exception
                Continue For
            End Try

            Try
                target.Name = newNames(idx)
                ' Setting `Characters.Text` with no start or length replaces the shape's whole
                ' text.
                target.TextFrame2.TextRange.Characters.Text = texts(idx)
            Catch ex As Exception
                ' `IIf` adds `vbLf` only once `result` already holds a message, so there is no
                ' leading blank line.
                result = CStr(result & IIf(result = "", "", vbLf) & "" & shapeNames(idx) & " représente une " & newNames(idx) & " " & "" & ex.Message)
            End Try

        Next

        Return result
    End Function

End Class
