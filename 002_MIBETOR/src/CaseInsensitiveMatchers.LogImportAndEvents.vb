' Exports a bundled template's log sheet into the managed workbook and handles that workbook's
' close, print and save events. The export writes an embedded resource to disk and opens it
' read-only. It copies its Log sheet in, rebuilds the workbook names that match one filter,
' re-parses every formula on the copied sheet, and then strips macros and hyperlinks from some
' shapes. Excel application settings are pushed before the heavy work and popped in a Finally
' block, so every exit after that point restores them. Option Compare Text makes each string
' comparison and InStr in this file case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports NetOffice
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi
Imports stdole

Partial Friend Class CaseInsensitiveMatchers

	''' <summary>
	''' Tries three shape kinds in turn and uses exceptions to move between them. A group recurses
	''' into its items, a form control rewrites its LinkedCell, and anything else falls back to the
	''' caption of its OLE object.
	''' </summary>
	Private Sub ReplaceTextInShapes(ByVal [as] As Shape, ByVal by As String)
		Dim srcText As String = Nothing

		Try
			' GroupItems throws for shapes that are not groups, which sends control on to the
			' form-control check.
			For Each oshObj As Shape In [as].GroupItems
				ReplaceTextInShapes(oshObj, by)
			Next
			Exit Sub
		Catch ex As Exception
		End Try

		Try
			Dim objTemp As Object
			' Reading FormControlType throws for non-control shapes. The Exit Sub below runs even
			' when the LinkedCell update fails, so a form control never reaches the OLE branch.
			objTemp = [as].FormControlType
			Try
				With [as].ControlFormat
					srcText = .LinkedCell
					srcText = Replace(srcText, "", by, 1, -1, CompareMethod.Text)
					.LinkedCell = srcText
				End With
			Catch ex As Exception
			End Try
			Exit Sub
		Catch ex As Exception
		End Try

		Try
			Dim oleFmt As OLEFormat = [as].OLEFormat
			If oleFmt IsNot Nothing Then
				' Caption is late-bound through OLEFormat.Object, so a missing member surfaces as
				' an exception and is ignored.
				srcText = CStr(oleFmt.Object.Caption)
				srcText = Replace(srcText, "", by, 1, -1, CompareMethod.Text)
				oleFmt.Object.Caption = srcText
			End If
		Catch ex As Exception
		End Try
	End Sub

	Public Sub ExportWorksheets()
		Dim openedBook As Workbook
		Dim newTemp As String
		Dim logSheet As Worksheet
		Dim sheet As Worksheet
		Dim namesToDelete As List(Of String)
		Dim namesToAdd As List(Of String)
		Dim refersToAdd As List(Of String)
		Dim position As Integer
		newTemp = ""

		openedBook = Nothing
		If AppModule.ShowMessage("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then Exit Sub

		Try
			If My.Computer.FileSystem.FileExists(AppModule.RetryLabel & newTemp) Then
				My.Computer.FileSystem.DeleteFile(AppModule.RetryLabel & newTemp)
			End If
			' The file is deleted first and then written with append set to False, so the template
			' on disk always matches the embedded resource.
			My.Computer.FileSystem.WriteAllBytes(AppModule.RetryLabel & newTemp, Resources2.BinaryResource01, False)
		Catch ex As Exception
			AppModule.FormatErrorMessage(0, ex, "", False)
			Exit Sub
		End Try

		Try
			' If the sheet does not exist, the exception is swallowed and the export goes on
			' without renaming anything.
			sheet = _workbook.Worksheets("Sistema")
			If AppModule.ShowMessage("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then Exit Sub
			sheet.Name = "" & Format(Now, "")
			sheet = Nothing
		Catch ex As Exception
		End Try

		If Not Me(False) Then
			Me(False) = True
		End If
		If Not Me(False) Then
			AppModule.FormatErrorMessage(_activeIndex, New Exception(""), "", False)
			Exit Sub
		End If

		Try
			ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {
				New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
				New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False),
				New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.Calculation, XlCalculation.xlCalculationManual),
				New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.CopyObjectsWithCells, True),
				New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, False)})
			RefreshData()
			ExcelExportHelper.CloseOpenWindows(_activeIndex, _batchName, True)

			Try
				' Opens the file with UpdateLinks False and ReadOnly True, which leaves the file
				' on disk untouched.
				openedBook = ExcelExportHelper.ExcelApplication.Workbooks.Open(AppModule.RetryLabel & newTemp, False, True)
			Catch ex As Exception
				AppModule.FormatErrorMessage(_activeIndex, ex, "" & AppModule.RetryLabel & newTemp, False)
				Exit Sub
			End Try

			logSheet = Nothing
			Try
				logSheet = openedBook.Worksheets("Log")
			Catch ex As Exception
				AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
				Exit Sub
			End Try

			Try
				' Copy inserts the new sheet before the last sheet and makes it active, so
				' ActiveSheet on the next line is the copied log.
				logSheet.Copy(_workbook.Worksheets(_workbook.Worksheets.Count))
			Catch ex As Exception
				AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
				Exit Sub
			End Try

			sheet = _workbook.ActiveSheet
			namesToDelete = New List(Of String)
			namesToAdd = New List(Of String)
			refersToAdd = New List(Of String)
			' Matches are gathered into lists so that Names is not changed while it is being
			' enumerated. namesToAdd and refersToAdd share indexes.
			For Each itexto As Name In _workbook.Names
				If Microsoft.VisualBasic.Left(itexto.Name, 5) = "" Then
					If InStr(CStr(itexto.RefersTo), "") <> 0 Then
						namesToDelete.Add(itexto.Name)
					Else
						position = InStrRev(CStr(itexto.RefersTo), "", -1)
						If position <> 0 Then
							namesToAdd.Add(itexto.Name)
							' Keeps the text after the last match. For example, a match at
							' position 5 of a 12-character RefersTo keeps the final 7 characters.
							refersToAdd.Add("" & Mid(CStr(itexto.RefersTo), position + 1))
							namesToDelete.Add(itexto.Name)
						End If
					End If
				End If
			Next
			ReleaseSheet(sheet)

			' Every re-added name is also queued for deletion, so deleting first frees each name
			' before Names.Add reuses it.
			If namesToDelete.Count > 0 Then
				For Each nameText As String In namesToDelete
					CallByName(_workbook.Names.Item(nameText, Nothing, Nothing), "", CallType.Method)
				Next
			End If

			For i As Integer = 0 To namesToAdd.Count - 1
				_workbook.Names.Add(namesToAdd(i), refersToAdd(i))
			Next

			GetSlot(1).Run(_activeIndex, _batchName, 0, _workbook, _excludedNames2(2), _excludedSheetNames(0), _commandNames(1))

			' Writing each formula back to itself makes Excel parse it again against the rebuilt
			' names. SpecialCells throws when the sheet has no formula cells, which ends the
			' export through the outer handler.
			For Each celda As Range In sheet.UsedRange.SpecialCells(XlCellType.xlCellTypeFormulas)
				If CBool(celda.HasArray) Then
					celda.FormulaArray = celda.FormulaArray
				Else
					celda.Formula = celda.Formula
				End If
			Next

			For Each crearmobil As Shape In sheet.Shapes
				' OnAction is cleared before the hyperlink is touched. If a shape has no
				' hyperlink, the exception leaves only its OnAction cleared.
				If Microsoft.VisualBasic.Left(crearmobil.Name, 3) = "" Then
					Try
						crearmobil.OnAction = ""
						crearmobil.Hyperlink.Delete()
					Catch ex As Exception
					End Try
				End If
			Next
		Catch ex As Exception
			AppModule.FormatErrorMessage(_activeIndex, ex, "", False)
		Finally
			' Runs on every exit from the outer Try, including the early Exit Sub calls, so the
			' template is closed unsaved and each PushState is paired with a PopState.
			If openedBook IsNot Nothing Then
				openedBook.Close(False)
			End If
			ExcelExportHelper.ApplicationStates.PopState()
		End Try
	End Sub

	Private Sub CheckWorkbookState(ByRef [as] As Boolean) Handles Workbook.BeforeCloseEvent
		If EventSource IsNot Nothing Then
			Try
				' File names are compared case-insensitively. Closing is cancelled only when this
				' workbook is active, the setting is not Blank, the first command item's sheet is
				' showing, and its export is locked.
				If WorkbookPathHelper.GetWorkbookFileName(ExcelExportHelper.ExcelApplication.ActiveWorkbook) = WorkbookPathHelper.GetWorkbookFileName(_workbook) Then
					If AppModule.ActiveConfig(AppConstants.SettingKey.Custom2) = AppConstants.Constants.Blank Then
						Exit Sub
					End If
					If CStr(_workbook.ActiveSheet.Name) = _commandItems(0).ResolvedSheet.Name Then
						If _commandItems(0).IsExportLocked() Then
							[as] = True
						End If
					End If
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' The flag is left unchanged if EventSource is Nothing or the editing state cannot be read.
	''' </summary>
	Private Sub RefreshFlag(ByRef [as] As Boolean) Handles Workbook.BeforePrintEvent
		If EventSource IsNot Nothing Then
			Try
				[as] = Me(True)
			Catch ex As Exception
			End Try
		End If
	End Sub

	Private Sub ConfirmAndSetFlag(ByVal [as] As Boolean, ByRef by As Boolean) Handles Workbook.BeforeSaveEvent

		' The prompt appears only when Excel is about to show Save As. Answering No registers the
		' file and cancels the save, and an exception leaves the cancel flag unchanged.
		If [as] Then
			Try
				If AppModule.ShowMessage("" & AppModule.DefaultCaption & "", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
					ExcelExportHelper.ReportConfigs.Register(WorkbookPathHelper.GetWorkbookFileName(_workbook))
					by = True
				Else
					by = False
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

End Class
