' Lets the user change the size, scale and alignment of one column of a report table, starting
' from the row selected in a grid. ShowFieldEditor stores the table code, the two row indexes and
' the grid, then opens the form modally. Load fills the controls from the current row's Column1 to
' Column3 cells and keeps the original values. OK checks the input for the chosen type and calls
' ApplyColumnChange only when something differs from those originals. Option Compare Text makes
' the plain = string comparisons here case-insensitive.
Option Compare Text

Partial Friend Class FieldPropertiesForm

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' The name reads backwards: True means nothing was saved. Only a successful ApplyColumnChange
    ''' in OkButton_Click sets it to False.
    ''' </summary>
    Private mbDataChanged As Boolean

    ''' <summary>
    ''' Holds pintExcelFieldRow, the index passed to GetTableNameAt both for the label and for the
    ''' apply call.
    ''' </summary>
    Private mintFieldRow As Integer
    ''' <summary>
    ''' Holds pintFieldRow, used only as the first argument to ReportError from the help button.
    ''' </summary>
    Private mBSTR As Integer
    Private mstrTableCode As String
    Private mgrid As DataGridView

    ''' <summary>
    ''' Set in Load and compared in OkButton_Click, so an unchanged dialog closes without calling
    ''' the importer.
    ''' </summary>
    Private mstrOriginalAlignment As String
    Private mintOriginalSize As Integer
    Private mintOriginalScale As Integer

    ''' <summary>
    ''' Returns an Object holding a Boolean: False with no dialog shown when the grid has no current
    ''' row, otherwise Not mbDataChanged. So it is True only when a change was applied.
    ''' </summary>
    Public Function ShowFieldEditor(ByVal pintFieldRow As Integer, ByVal pstrTableCode As String, ByVal pintExcelFieldRow As Integer, ByVal pgrid As DataGridView) As Object

        mstrTableCode = pstrTableCode
        mBSTR = pintFieldRow
        mintFieldRow = pintExcelFieldRow

        mgrid = pgrid

        ' Load reads mgrid.CurrentRow cells without a check, so it must not run without a current
        ' row.
        If mgrid.CurrentRow Is Nothing Then
            ShowMessage("Entity Attribute Command", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
            ShowFieldEditor = False
            Exit Function
        End If

        Me.ShowDialog()

        ShowFieldEditor = Not mbDataChanged
    End Function

    Private Sub FieldPropertiesForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Drops the grid reference when the dialog closes; each ShowFieldEditor call sets it again
        ' before ShowDialog.
        mgrid = Nothing

    End Sub

    Private Sub FieldPropertiesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strTitle As String
        Dim strTypeCell As String
        Dim strType As String
        Dim strColumn As String
        Dim iSize As Integer
        Dim iNumericScale As Integer
        Dim iNumericPrecission As Short
        Dim iBinaryLen As Short

        FieldNameBox.Select()

        ' The order of these items fixes the indexes 0 to 3 that the type mapping below and
        ' FieldTypeBox_SelectedIndexChanged rely on.
        FieldTypeBox.Items.Add("String")
        FieldTypeBox.Items.Add("Number")
        FieldTypeBox.Items.Add("Date")
        FieldTypeBox.Items.Add("Boolean")

        FieldAlignmentBox.Items.Add("Left")
        FieldAlignmentBox.Items.Add("Center")
        FieldAlignmentBox.Items.Add("Right")

        strTitle = CStr(mgrid.CurrentRow.Cells("Column1").Value)
        strTypeCell = CStr(mgrid.CurrentRow.Cells("Column2").Value)
        strType = ""
        iSize = 0
        iNumericScale = 0
        ' These start values are the defaults handed to ParseDataType. Afterwards the precision is
        ' read back as the size and the binary length as the scale.
        iNumericPrecission = CShort(iSize)
        iBinaryLen = CShort(iNumericScale)
        GridPopulator.ParseDataType(strTypeCell, strType, iNumericPrecission, iBinaryLen)

        iNumericScale = iBinaryLen
        iSize = iNumericPrecission
        Me.Text = "Data Base Table: " & strTitle

        FieldNameBox.Text = strTitle

        ' The column label comes from the report configuration at mintFieldRow, not from the grid.
        strColumn = ExcelExportHelper.ReportConfigs(mstrTableCode).Options.GetTableNameAt(mintFieldRow)
        Me.TableNameLabel.Text = "Column: " & strColumn

        ' Name and type are shown read-only, so only size, scale and alignment can change.
        FieldNameBox.Enabled = False
        FieldTypeBox.Enabled = False

        ' The stored type "Text" maps to the "String" item, and any unrecognised type also falls
        ' back to index 0. Setting SelectedIndex raises SelectedIndexChanged, which shows the
        ' matching size and scale controls.
        If StrComp(strType, "Text", CompareMethod.Text) = 0 Then
            FieldTypeBox.SelectedIndex = 0
        ElseIf StrComp(strType, "Number", CompareMethod.Text) = 0 Then
            FieldTypeBox.SelectedIndex = 1
        ElseIf StrComp(strType, "Date", CompareMethod.Text) = 0 Then
            FieldTypeBox.SelectedIndex = 2
        ElseIf StrComp(strType, "Boolean", CompareMethod.Text) = 0 Then
            FieldTypeBox.SelectedIndex = 3
        Else
            FieldTypeBox.SelectedIndex = 0
        End If

        FieldSizeBox.Text = CStr(iSize)
        FieldScaleBox.Text = CStr(iNumericScale)
        FieldAlignmentBox.Text = CStr(mgrid.CurrentRow.Cells("Column3").Value)
        mintOriginalSize = iSize
        mintOriginalScale = iNumericScale

        ' Reset on every load so a new session starts as "not saved".
        mbDataChanged = True

        mstrOriginalAlignment = FieldAlignmentBox.Text.Trim()

    End Sub

    Private Sub CancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' Leaving the flag True makes ShowFieldEditor return False.
        mbDataChanged = True

        Me.Close()
    End Sub

    Private Sub FieldTypeBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldTypeBox.SelectedIndexChanged

        ' Index 0 (String) shows only Length. Index 1 (Number) shows Precision and Scale. Date and
        ' Boolean hide every size control.
        If FieldTypeBox.SelectedIndex = 0 Then
            SizeLabel.Text = "Length:"
            SizeLabel.Visible = True
            FieldSizeBox.Visible = True
            NotesSizeLabel.Visible = True
            ScaleLabel.Visible = False
            FieldScaleBox.Visible = False
            NotesScaleLabel.Visible = False
            NotesPrecisionLabel.Visible = False
        ElseIf FieldTypeBox.SelectedIndex = 1 Then
            SizeLabel.Text = "Precision:"
            SizeLabel.Visible = True
            FieldSizeBox.Visible = True
            NotesSizeLabel.Visible = False
            FieldScaleBox.Visible = True
            NotesPrecisionLabel.Visible = True
            ScaleLabel.Visible = True
            NotesScaleLabel.Visible = True
        ElseIf FieldTypeBox.SelectedIndex = 2 OrElse FieldTypeBox.SelectedIndex = 3 Then
            SizeLabel.Visible = False
            FieldSizeBox.Visible = False
            NotesSizeLabel.Visible = False
            NotesPrecisionLabel.Visible = False
            ScaleLabel.Visible = False
            FieldScaleBox.Visible = False
            NotesScaleLabel.Visible = False
        End If

    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ExcelExportHelper.ReportError(mBSTR, "Entity_Attributes_Admin")
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim strMsg As String = ""
        Dim strType As String = ""
        Dim iBinaryLen As Integer = 0
        Dim iNumericScale As Integer = 0
        Dim strAlignment As String = ""
        Dim iAlignment As Integer = 0
        Dim strTitle As String
        Dim sTitle As String
        Dim strTmp As String
        Dim bSkipCheck As Boolean = False

        ' The name box is disabled, so this is the name loaded from Column1.
        strTitle = FieldNameBox.Text.Trim()

        'Do some edit type checking
        If StrComp(FieldTypeBox.Text, "String", CompareMethod.Text) = 0 Then
            ' "Text" is the stored name for the String item, mirroring the mapping in Load.
            strType = "Text"

            If Not IsNumeric(Trim(FieldSizeBox.Text)) Then
                ShowMessage("The length value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            ' IsNumeric accepts fractions. For "12.5", CDec gives 12.5 and 12.5 Mod 1 = 0.5, so
            ' the length is rejected before CInt could round it.
            If CDec(Trim(FieldSizeBox.Text)) Mod 1 <> 0 Then
                ShowMessage("The length value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            If CInt(Trim(FieldSizeBox.Text)) < 1 Or CInt(Trim(FieldSizeBox.Text)) > 255 Then
                strMsg = "The length value must be between one (1) and 255."
                ShowMessage(strMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            iBinaryLen = CInt(Trim(FieldSizeBox.Text))
            ' For strings only the length can count as a change, because the scale stays 0.
            If iBinaryLen <> mintOriginalSize Then
                bSkipCheck = True
            End If

        ElseIf LCase(FieldTypeBox.Text) = "date" Then
            ' Date sends size and scale as 0, so only an alignment change leads to a save.
            strType = "Date"

        ElseIf LCase(FieldTypeBox.Text) = "boolean" Then
            ' Boolean keeps its stored size and scale, so only a change of alignment saves it.
            strType = "Boolean"
            iBinaryLen = mintOriginalSize
            iNumericScale = mintOriginalScale

        Else
            ' Every type other than String, Date and Boolean takes this branch and needs
            ' a valid size and scale.
            strType = Trim(FieldTypeBox.Text)

            ' Precision must be a whole number of at least 1, and scale a whole number below it.
            ' For example, precision 10 with scale 10 is rejected, while scale 2 is accepted.
            If Not IsNumeric(Trim(FieldSizeBox.Text)) Then
                ShowMessage("The length value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            If CDec(Trim(FieldSizeBox.Text)) Mod 1 <> 0 Then
                ShowMessage("The length value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            If CInt(Trim(FieldSizeBox.Text)) < 1 Then
                strMsg = "The length value must be at least one (1)."
                ShowMessage(strMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldSizeBox.Focus()
                Exit Sub
            End If

            If Not IsNumeric(Trim(FieldScaleBox.Text)) Then
                ShowMessage("The scale value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldScaleBox.Focus()
                Exit Sub
            End If

            If CDec(Trim(FieldScaleBox.Text)) Mod 1 <> 0 Then
                ShowMessage("The scale value specified is invalid.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldScaleBox.Focus()
                Exit Sub
            End If

            If CInt(Trim(FieldScaleBox.Text)) >= CInt(Trim(FieldSizeBox.Text)) Then
                strMsg = "The scale value must be less than the length."
                ShowMessage(strMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, DefaultCaption)
                FieldScaleBox.Focus()
                Exit Sub
            End If

            iBinaryLen = CInt(Trim(FieldSizeBox.Text))
            iNumericScale = CInt(Trim(FieldScaleBox.Text))
            If iBinaryLen <> mintOriginalSize Or iNumericScale <> mintOriginalScale Then
                bSkipCheck = True
            End If
        End If

        ' Trimmed and compared case-insensitively with the original, so changing only the letter
        ' case does not count as a change.
        strAlignment = FieldAlignmentBox.Text.Trim()
        If StrComp(strAlignment, mstrOriginalAlignment, CompareMethod.Text) <> 0 Then
            bSkipCheck = True
        End If

        ' Anything other than Left or Center, including an empty box, maps to the third code.
        If StrComp(strAlignment, "Left", CompareMethod.Text) = 0 Then
            iAlignment = -4131
        ElseIf StrComp(strAlignment, "Center", CompareMethod.Text) = 0 Then
            iAlignment = -4108
        Else
            iAlignment = -4152
        End If

        ' Nothing differs from the loaded values, so the form closes with mbDataChanged True and
        ' ShowFieldEditor returns False.
        If Not bSkipCheck Then
            mbDataChanged = True
            Me.Close()
            Exit Sub
        End If

        Try
            ' The column name is looked up again at mintFieldRow and passed with the title, type,
            ' size, scale and alignment code to ApplyColumnChange.
            Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(mstrTableCode).Options
            sTitle = importer.GetTableNameAt(mintFieldRow)
            strTmp = importer.ApplyColumnChange(AppConstants.EditAction._LF, sTitle, strTitle, strType, iBinaryLen, iNumericScale, "", "", "", iAlignment, "")

            ' A non-empty return is an error message: it is shown and the form stays open for
            ' correction. Only an empty return marks the change as saved and closes the form.
            If strTmp <> "" Then
                ShowMessage(strTmp, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, DefaultCaption)
            Else
                mbDataChanged = False
                Me.Close()
            End If
        Catch ex As Exception
            ' An exception is reported here, and the form stays open with mbDataChanged still
            ' True.
            FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

End Class
