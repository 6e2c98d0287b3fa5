' Lets the user view and change the stored invoice, quote and purchase-order numbers of one
' workbook, and make a timestamped copy of that workbook. The form keeps only the workbook path,
' and Load and Apply each fetch the workbook's settings afresh through
' ExcelExportHelper.ReportConfigs. Apply first uses HasChanged to see whether any enabled box
' differs from its number in effect. It then switches off screen updating, writes each changed
' number through ApplyNumber, and restores the application state in Finally. Option Compare Text
' makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.IO
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi.Enums

Partial Friend Class DocumentNumbersForm
    ''' <summary>
    ''' Outcome of ApplyNumber: Unset marks a number that was written, Skipped one left as it was,
    ''' Failed one whose check or write threw.
    ''' </summary>
    Private Enum ProcessResult
        Unset
        Skipped
        Failed
    End Enum

    ''' <summary>
    ''' Path given to the constructor; every handler passes it to ExcelExportHelper to find the
    ''' workbook's settings and windows.
    ''' </summary>
    Private WorkbookPath As String

    Public Sub New(ByVal fileName As String)
        InitializeComponent()
        WorkbookPath = fileName
    End Sub

    Private Sub DocumentNumbersForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The invoice box is always filled, while the quote and purchase-order boxes are filled
        ' only when their slot resolves to a sheet. Otherwise they are disabled, so HasChanged and
        ' ApplyNumber treat them as unchanged.
        Dim config As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(WorkbookPath)
        InvoiceBox.Text = CStr(config.LoadValue(AppConstants.SettingKey2.InvoiceNumber))

        If config.GetSlot(8).ResolvedSheet IsNot Nothing Then
            QuoteBox.Text = CStr(config.LoadValue(AppConstants.SettingKey2.QuoteNumber))
        Else
            QuoteBox.Enabled = False
        End If

        If config.GetSlot(CShort(AppConstants.ExportKind.PurchaseOrder)).ResolvedSheet IsNot Nothing Then
            PurchaseOrderBox.Text = CStr(config.LoadValue(AppConstants.SettingKey2.PurchaseOrderNumber))
        Else
            PurchaseOrderBox.Enabled = False
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Compares the box with the number in effect: the stored setting, or the slot tracker's
    ''' MatchCount when the setting is 0. A disabled box or one reading 0 never counts as changed.
    ''' For example, stored 0, MatchCount 41 and box 42 give True, while box 41 gives False. No
    ''' return type is declared, so callers wrap the result in CBool, and CInt throws on text that
    ''' is not a number.
    ''' </summary>
    Private Function HasChanged(ByVal config As CaseInsensitiveMatchers, ByVal kind As AppConstants.ExportKind, ByVal key As AppConstants.SettingKey2, ByVal box As MaskedTextBox)
        If box.Enabled Then
            If CInt(box.Text) <> 0 Then
                Dim storedValue As Integer = CInt(config.LoadValue(key))
                Dim currentValue As Integer

                If storedValue <> 0 Then
                    currentValue = storedValue
                Else
                    currentValue = config.GetSlot(CShort(kind)).Tracker.MatchCount
                End If

                If currentValue <> CInt(box.Text) Then
                    HasChanged = True
                Else
                    HasChanged = False
                End If
            Else
                HasChanged = False
            End If
        Else
            HasChanged = False
        End If
    End Function

    ''' <summary>
    ''' Writes the box's number to the workbook setting when HasChanged says it changed (Unset);
    ''' Skipped when it did not; Failed when reading or writing throws.
    ''' </summary>
    Private Function ApplyNumber(ByVal config As CaseInsensitiveMatchers, ByVal kind As AppConstants.ExportKind, ByVal key As AppConstants.SettingKey2, ByVal box As MaskedTextBox) As ProcessResult
        Try
            If Not CBool(HasChanged(config, kind, key, box)) Then Return ProcessResult.Skipped
            ' Round-tripping through CInt drops padding from the masked text, so 00042 is saved as
            ' 42.
            config.SaveValue(key, CStr(CInt(box.Text)))
            Return ProcessResult.Unset
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
            Return ProcessResult.Failed
        End Try
    End Function

    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Dim quoteResult, purchaseOrderResult As ProcessResult
        Dim config As CaseInsensitiveMatchers = ExcelExportHelper.ReportConfigs(WorkbookPath)
        Dim changed As Boolean = False

        ' These checks stop at the first box that differs; ApplyNumber later re-checks every box
        ' on its own.
        Try
            changed = CBool(HasChanged(config, AppConstants.ExportKind.Invoice, AppConstants.SettingKey2.InvoiceNumber, InvoiceBox))

            If Not changed Then
                changed = CBool(HasChanged(config, AppConstants.ExportKind.Quote, AppConstants.SettingKey2.QuoteNumber, QuoteBox))
            End If

            If Not changed Then
                changed = CBool(HasChanged(config, AppConstants.ExportKind.PurchaseOrder, AppConstants.SettingKey2.PurchaseOrderNumber, PurchaseOrderBox))
            End If

            ' Exiting here still runs Finally, but with changed False, so nothing is popped.
            If Not changed Then
                AppModule.ShowMessage("There are no changes in the current session.", MsgBoxStyle.Information, AppModule.DefaultCaption)

                Exit Sub
            End If

            ' PopState in Finally is tied to changed being True, which is the condition for
            ' reaching this push.
            ExcelExportHelper.ApplicationStates.PushState({New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False)})
            config(False) = True

            ' All three boxes are processed even if an earlier one fails, because ApplyNumber
            ' catches its own exceptions.
            Dim invoiceResult As ProcessResult = ApplyNumber(config, AppConstants.ExportKind.Invoice, AppConstants.SettingKey2.InvoiceNumber, InvoiceBox)
            quoteResult = ApplyNumber(config, AppConstants.ExportKind.Quote, AppConstants.SettingKey2.QuoteNumber, QuoteBox)
            purchaseOrderResult = ApplyNumber(config, AppConstants.ExportKind.PurchaseOrder, AppConstants.SettingKey2.PurchaseOrderNumber, PurchaseOrderBox)

            ' A single failed box makes the settings reload, whatever the other two results were.
            If invoiceResult = ProcessResult.Failed OrElse quoteResult = ProcessResult.Failed OrElse purchaseOrderResult = ProcessResult.Failed Then
                config.Reload()
            End If

            AppModule.ShowMessage("", MsgBoxStyle.Information, AppModule.DefaultCaption)
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        Finally
            If changed Then
                ExcelExportHelper.ApplicationStates.PopState()
            End If
        End Try

        ' Reached after the Try block unless the no-changes path exited early; errors caught above
        ' still lead here.
        ExcelExportHelper.CloseOpenWindows(0, WorkbookPath, False)
    End Sub

    ''' <summary>
    ''' Rewrites formulas in the cells that ExcelExportHelper.OffsetRange gives for the base cell
    ''' and each index from firstIndex to lastIndex - 1, each built from the base formula and index
    ''' + 1. It stops silently when the cell is missing, holds no formula or fails the InStr test. A
    ''' row that throws is skipped without ending the loop.
    ''' </summary>
    Private Sub UpdateFormulas(ByVal helper As ComInteropHelpers, ByVal firstIndex As Int32, ByVal lastIndex As Int32)
        Try
            Dim cell As Range = helper.ResolvedSheet.Range(helper.BasePath & "")

            If cell Is Nothing Then
                Exit Sub
            End If

            If cell.HasFormula = False Then
                Exit Sub
            End If

            Dim formula As String = CStr(cell.Formula)

            If InStr(formula, "") = 0 Then
                Exit Sub
            End If

            For index As Integer = firstIndex To lastIndex - 1
                Try
                    ExcelExportHelper.OffsetRange(cell, index, 0, 0, 0).Formula = Replace(formula, "", "" & CStr(index + 1))
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Searches depth first, descending into groups, for a check-box form control whose LinkedCell
    ''' matches linkedCell case-insensitively. It returns the first match or Nothing, and shapes
    ''' whose properties throw are passed over.
    ''' </summary>
    Private Function FindShapeByLinkedCell(ByVal shapes As List(Of Shape), ByVal linkedCell As String) As Shape
        Dim target As String = linkedCell & ""

        For Each item As Shape In shapes
            Try
                If item.Type = MsoShapeType.msoGroup Then
                    Dim found As Shape = FindShapeByLinkedCell(item.GroupItems.ToList(), linkedCell)

                    If found IsNot Nothing Then
                        Return found
                    End If
                ElseIf item.Type = MsoShapeType.msoFormControl Then
                    If item.FormControlType = XlFormControl.xlCheckBox Then
                        If StrComp(item.ControlFormat.LinkedCell, target, CompareMethod.Text) = 0 Then Return item
                    End If
                End If
            Catch ex As Exception
            End Try
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Duplicates source and places the copy at the same offset from the target cell that source
    ''' has from anchor. For example, a control 5 points right of anchor stays 5 points right of the
    ''' new cell. The name drops source's last character and appends index + rowOffset + 1, so
    ''' Check1 with index 2 and rowOffset 0 becomes Check3. The linked cell is moved by the same row
    ''' offset within columnName. Returns the new name, or an empty string on any error.
    ''' </summary>
    Private Function CopyLinkedControl(ByVal sheet As Worksheet, ByVal columnName As String,
                                       ByVal rowOffset As Int32, ByVal index As Int32, ByVal source As Shape, ByVal anchor As Range) As String
        Dim leftOffset, topOffset As Decimal

        Try
            Dim shapeName As String = source.Name

            leftOffset = CDec(source.Left - anchor.Left)
            topOffset = CDec(source.Top - anchor.Top)

            Dim copy As Shape = source.Duplicate()

            copy.Name = Strings.Left(shapeName, Len(shapeName) - 1) & CStr(index + rowOffset + 1)

            Dim target As Range = ExcelExportHelper.OffsetRange(anchor, index + rowOffset, 0, 0, 0)

            copy.Left = CSng(leftOffset + target.Left)
            copy.Top = CSng(topOffset + target.Top)

            copy.ControlFormat.LinkedCell = ExcelExportHelper.OffsetRange(sheet.Range(columnName & ""), index + rowOffset, 0, 0, 0).Address

            Return copy.Name
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same duplication, naming and placement as CopyLinkedControl, but the linked cell is left
    ''' untouched.
    ''' </summary>
    Private Function CopyShape(ByVal sheet As Worksheet, ByVal rowOffset As Int32, ByVal index As Int32, ByVal source As Shape, ByVal anchor As Range) As String
        Dim leftOffset As Decimal

        Try
            Dim shapeName As String = source.Name

            leftOffset = CDec(source.Left - anchor.Left)

            Dim topOffset As Decimal = CDec(source.Top - anchor.Top)
            Dim copy As Shape = source.Duplicate()

            copy.Name = Strings.Left(shapeName, Len(shapeName) - 1) & CStr(index + rowOffset + 1)

            Dim target As Range = ExcelExportHelper.OffsetRange(anchor, index + rowOffset, 0, 0, 0)

            copy.Left = CSng(leftOffset + target.Left)
            copy.Top = CSng(topOffset + target.Top)

            Return copy.Name
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ' Wait blocks the UI thread until the task from StartProcessAsync completes.
        AsyncLauncher.StartProcessAsync(AppModule.BinPath).Wait()
    End Sub

    Private Sub BackupButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackupButton.Click
        Try
            Dim sourcePath As String = WorkbookPath
            Dim currentTime As DateTime = DateTime.Now
            ' The copy sits beside the original as name, space, local stamp to the second, then
            ' the original extension. CopyFile with True overwrites a backup made within the same
            ' second.
            Dim stamp As String = currentTime.ToString("yyyyMMdd_HHmmss")
            Dim backupPath As String = Path.GetDirectoryName(sourcePath) & "\" & Path.GetFileNameWithoutExtension(sourcePath) & " " & stamp & Path.GetExtension(sourcePath)

            My.Computer.FileSystem.CopyFile(sourcePath, backupPath, True)

            AppModule.ShowMessage("Copied to " & backupPath, MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub
End Class
