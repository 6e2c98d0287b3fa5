' Runs a modal dialog for defining a new column or editing an existing one in a table's column
' metadata. A caller enters through NewColumn or EditColumn, which store the table number, the
' table name and the field index in fields before calling ShowDialog. The Load handler then reads
' the column metadata object for that table name and, when editing, fills the controls from the
' grid's current row. OkButton_Click validates the input by type and hands it to
' ApplyColumnChange; only an empty result from that call clears lIsNewField, so the entry method
' returns True just when a change was saved. Option Compare Text makes every = and <> string
' comparison here case-insensitive.
Option Compare Text

Friend Class FieldEditorForm

    ''' <summary>
    ''' True when the dialog was opened through NewColumn and False when it was opened through
    ''' EditColumn; Load and OkButton_Click both branch on it.
    ''' </summary>
    Private lIsEdit As Boolean
    Private lEOSTable As Integer
    ''' <summary>
    ''' Reset to True on Load and by Cancel, and set False only after ApplyColumnChange succeeds, so
    ''' closing the window any other way reports that nothing was saved.
    ''' </summary>
    Private lIsNewField As Boolean
    Private lEOSTableName As String
    ''' <summary>
    ''' Field index passed to GetTableNameAt and to the default, caption and notes getters.
    ''' </summary>
    Private lEOSField As Integer

    ''' <summary>
    ''' Grid that supplies the row being edited; only EditColumn sets it, and it is released when
    ''' the form closes.
    ''' </summary>
    Private grdEOSTableFields As DataGridView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Opens the dialog in new-column mode and blocks until it closes; the returned Boolean is True
    ''' only if the OK handler saved the column.
    ''' </summary>
    Public Function NewColumn(ByVal pEOSTable As Integer, ByVal pEOSTableName As String, ByVal pEOSField As Integer) As Object
        lIsEdit = True
        lEOSTable = pEOSTable
        lEOSTableName = pEOSTableName
        lEOSField = pEOSField
        Me.ShowDialog()
        Return Not lIsNewField
    End Function

    ''' <summary>
    ''' Opens the dialog in edit mode for the grid's current row, where cell 0 must hold the column
    ''' name and cell 1 its type text. With no current row it warns and returns False without
    ''' showing the form.
    ''' </summary>
    Public Function EditColumn(ByVal pEOSTable As Integer, ByVal pEOSTableName As String, ByVal pEOSField As Integer, ByVal pEOSTableFields As DataGridView) As Object
        Dim lResult As Object
        lIsEdit = False
        lEOSTable = pEOSTable
        lEOSTableName = pEOSTableName
        lEOSField = pEOSField
        grdEOSTableFields = pEOSTableFields

        If grdEOSTableFields.CurrentRow Is Nothing Then
            AppModule.ShowMessage("Please select a column to edit.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            lResult = False
        Else
            Me.ShowDialog()
            lResult = Not lIsNewField
        End If
        Return lResult
    End Function

    Private Sub DefineColumn_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Drops the grid reference so the form keeps no hold on the caller's grid after the dialog
        ' ends.
        grdEOSTableFields = Nothing
    End Sub

    Private Sub DefineColumn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim lFieldDefinition As ColumnMetadataImporter
        Dim lTableName As String
        Dim lFieldName As String
        Dim lDataType As String
        Dim lSize As Integer
        Dim lScale As Integer
        Dim lNotes As String
        Dim lDefaultValue As String
        Dim lCaption As String

        ' Assumes nothing is saved until OK succeeds.
        lIsNewField = True

        Me.FieldNameBox.Select()
        ' Metadata for the table is looked up by table name; OkButton_Click repeats the same
        ' lookup.
        lFieldDefinition = ExcelExportHelper.ReportConfigs(lEOSTableName).Options
        lTableName = lFieldDefinition.GetTableNameAt(lEOSField)
        Me.TableNameLabel.Text = "Table: " & lTableName

        ' The item order fixes the indexes used below and in cboFieldType_SelectedIndexChanged: 0
        ' Text, 1 Decimal, 2 Integer, 3 Date.
        Me.FieldTypeCombo.Items.Add("Text")
        Me.FieldTypeCombo.Items.Add("Decimal")
        Me.FieldTypeCombo.Items.Add("Integer")
        Me.FieldTypeCombo.Items.Add("Date")

        If Not lIsEdit Then
            Me.Text = "Edit Column"
            ' Name and type are locked when editing, so only size, scale, default, caption and
            ' notes can change.
            Me.FieldNameBox.Enabled = False
            Me.FieldTypeCombo.Enabled = False
            lFieldName = CStr(grdEOSTableFields.CurrentRow.Cells(0).Value)

            lDataType = ""
            lSize = 0
            lScale = 0
            ' The type text from cell 1 is handed to ParseDataType along with the three variables,
            ' which start at empty and zero; their values afterwards set the type combo and the
            ' size and scale boxes.
            GridPopulator.ParseDataType(CStr(grdEOSTableFields.CurrentRow.Cells(1).Value), lDataType, lSize, lScale)

            ' Matching is case-insensitive, and an unrecognised type falls back to Text. Setting
            ' SelectedIndex also raises the change handler, which shows or hides the size and
            ' scale boxes.
            If StrComp(lDataType, "Text", CompareMethod.Text) = 0 Then
                Me.FieldTypeCombo.SelectedIndex = 0
            ElseIf StrComp(lDataType, "Decimal", CompareMethod.Text) = 0 Then
                Me.FieldTypeCombo.SelectedIndex = 1
            ElseIf StrComp(lDataType, "Integer", CompareMethod.Text) = 0 Then
                Me.FieldTypeCombo.SelectedIndex = 2
            ElseIf StrComp(lDataType, "Date", CompareMethod.Text) = 0 Then
                Me.FieldTypeCombo.SelectedIndex = 3
            Else
                Me.FieldTypeCombo.SelectedIndex = 0
            End If

            ' Default, caption and notes are fetched by field index and column name.
            lDefaultValue = lFieldDefinition.GetDefaultValue(lEOSField, lFieldName)
            lCaption = lFieldDefinition.GetCaption(lEOSField, lFieldName)
            lNotes = lFieldDefinition.GetNotes(lEOSField, lFieldName)

            Me.FieldNameBox.Text = lFieldName
            Me.DefaultValueBox.Text = lDefaultValue
            Me.FieldCaptionBox.Text = lCaption
            Me.FieldNotesBox.Text = lNotes
            Me.FieldSizeBox.Text = CStr(lSize)
            Me.FieldScaleBox.Text = CStr(lScale)
        Else
            Me.Text = "New Column"
            ' Changing from no selection to index 0 raises the change handler, so a new column
            ' starts with the Text layout.
            Me.FieldTypeCombo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Shows the size box labelled Size for Text. For Decimal it relabels that box Precision and
    ''' adds the scale box. For Integer and Date it hides both, since those types are saved with
    ''' size and scale of zero.
    ''' </summary>
    Private Sub cboFieldType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FieldTypeCombo.SelectedIndexChanged
        If Me.FieldTypeCombo.SelectedIndex = 0 Then
            Me.SizeLabel.Text = "Size:"
            Me.SizeLabel.Visible = True
            Me.FieldSizeBox.Visible = True
            Me.NotesSizeLabel.Visible = True
            Me.ScaleLabel.Visible = False
            Me.FieldScaleBox.Visible = False
            Me.NotesScaleLabel.Visible = False
            Me.NotesPrecisionLabel.Visible = False
        ElseIf Me.FieldTypeCombo.SelectedIndex = 1 Then
            Me.SizeLabel.Text = "Precision:"
            Me.SizeLabel.Visible = True
            Me.FieldSizeBox.Visible = True
            Me.NotesSizeLabel.Visible = False
            Me.NotesPrecisionLabel.Visible = True
            Me.ScaleLabel.Visible = True
            Me.FieldScaleBox.Visible = True
            Me.NotesScaleLabel.Visible = True
        ElseIf Me.FieldTypeCombo.SelectedIndex = 2 OrElse Me.FieldTypeCombo.SelectedIndex = 3 Then
            Me.SizeLabel.Visible = False
            Me.FieldSizeBox.Visible = False
            Me.ScaleLabel.Visible = False
            Me.FieldScaleBox.Visible = False
            Me.NotesScaleLabel.Visible = False
            Me.NotesSizeLabel.Visible = False
            Me.NotesPrecisionLabel.Visible = False
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' Marks the dialog as unsaved so the entry method returns False.
        lIsNewField = True
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton.Click
        ' Passes the table number and a fixed text to ExcelExportHelper.ReportError.
        ExcelExportHelper.ReportError(lEOSTable, "DefineColumn")
    End Sub

    ''' <summary>
    ''' Validates in order: the name, then size or precision and scale by type, then the default
    ''' value. Each failure shows a message, focuses the offending box and leaves the dialog open.
    ''' </summary>
    Private Sub OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        Dim lFieldName As String
        Dim lDataType As String
        Dim lSize As Integer
        Dim lScale As Integer
        Dim lDefault As String
        Dim lNotes As String
        Dim lCaption As String
        Dim lErrorCode As String
        Dim lValue As String = Trim(Me.FieldNameBox.Text)

        ' The name is trimmed first, so a name made only of spaces counts as empty.
        If Len(lValue) < 1 Then
            AppModule.ShowMessage("Please enter a column name.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
            Me.FieldNameBox.Focus()
            Exit Sub
        End If
        lFieldName = lValue

        If StrComp(Me.FieldTypeCombo.Text, "Text", CompareMethod.Text) = 0 Then
            If Not IsNumeric(Trim(Me.FieldSizeBox.Text)) Then
                AppModule.ShowMessage("Please enter a numeric size.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If
            ' A value such as 12.5 passes IsNumeric but gives 0.5 for Mod 1 and is rejected here;
            ' whole numbers go on to the range check.
            If CDec(Trim(Me.FieldSizeBox.Text)) Mod 1 <> 0 Then
                AppModule.ShowMessage("The size must be a whole number.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If
            ' Text sizes must fall in 1 to 32767; for example 255 passes, while 0 or 40000 fails.
            If CInt(Trim(Me.FieldSizeBox.Text)) < 1 Or CInt(Trim(Me.FieldSizeBox.Text)) > 32767 Then
                AppModule.ShowMessage("The size must be between 1 and 32767.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If
            lDataType = "Text"
            lSize = CInt(Me.FieldSizeBox.Text)
        ElseIf LCase(Me.FieldTypeCombo.Text) = "decimal" Then
            ' One message is reused for all three precision checks.
            lValue = "Please enter a whole number greater than zero for the precision."
            If Not IsNumeric(Trim(Me.FieldSizeBox.Text)) Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If
            If CDec(Trim(Me.FieldSizeBox.Text)) Mod 1 <> 0 Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If
            If CInt(Trim(Me.FieldSizeBox.Text)) < 1 Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldSizeBox.Focus()
                Exit Sub
            End If

            lValue = "Please enter a whole number greater than zero for the scale."
            If Not IsNumeric(Trim(Me.FieldScaleBox.Text)) Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldScaleBox.Focus()
                Exit Sub
            End If
            If CDec(Trim(Me.FieldScaleBox.Text)) Mod 1 <> 0 Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldScaleBox.Focus()
                Exit Sub
            End If
            If CInt(Trim(Me.FieldScaleBox.Text)) < 1 Then
                AppModule.ShowMessage(lValue, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Me.FieldScaleBox.Focus()
                Exit Sub
            End If
            ' Scale must be strictly less than precision: precision 10 with scale 2 passes, while
            ' scale 10 with precision 10 fails.
            If CInt(Trim(Me.FieldScaleBox.Text)) >= CInt(Trim(Me.FieldSizeBox.Text)) Then
                AppModule.ShowMessage("The scale must be less than the precision.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Me.FieldScaleBox.Focus()
                Exit Sub
            End If
            lDataType = "Decimal"
            lSize = CInt(Trim(Me.FieldSizeBox.Text))
            lScale = CInt(Trim(Me.FieldScaleBox.Text))
        Else
            ' Integer and Date take the combo text as the type and leave size and scale at their
            ' zero start values.
            lDataType = Trim(Me.FieldTypeCombo.Text)
        End If

        lValue = Trim(Me.DefaultValueBox.Text)
        ' A Date default may be blank, any text IsDate accepts, or the word Now in any case.
        If StrComp(lDataType, "Date", CompareMethod.Text) = 0 Then
            If Not IsDate(lValue) Then
                If lValue <> "" Then
                    If StrComp(lValue, "Now", CompareMethod.Text) <> 0 Then
                        AppModule.ShowMessage("Please enter a valid date as the default value.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                        Me.DefaultValueBox.Focus()
                        Exit Sub
                    End If
                End If
            End If
        ElseIf StrComp(lDataType, "Integer", CompareMethod.Text) = 0 Then
            If lValue <> "" Then
                If Not IsNumeric(lValue) Then
                    AppModule.ShowMessage("The default value must be numeric.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Me.DefaultValueBox.Focus()
                    Exit Sub
                End If
                ' The range is checked as a Double before any Integer conversion, so for example
                ' 3000000000 is rejected here.
                If CDbl(lValue) < Integer.MinValue Or CDbl(lValue) > Integer.MaxValue Then
                    AppModule.ShowMessage("The default value is outside the range of an integer column.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Me.DefaultValueBox.Focus()
                    Exit Sub
                End If
                ' A fractional default is replaced by zero: 3.7 gives CDec 3.7 against CInt 4, so
                ' the stored default becomes 0. A whole value such as 42 is kept as entered.
                If CDec(lValue) <> CInt(lValue) Then
                    lValue = CStr(0)
                End If
            Else
                ' A blank Integer default is stored as 0.
                lValue = CStr(0)
            End If
        ElseIf StrComp(lDataType, "Decimal", CompareMethod.Text) = 0 Then
            If lValue <> "" Then
                If Not IsNumeric(lValue) Then
                    AppModule.ShowMessage("The default value must be a number.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                    Me.DefaultValueBox.Focus()
                    Exit Sub
                End If
            Else
                ' A blank Decimal default is stored as 0.0.
                lValue = "0.0"
            End If
        ElseIf Len(lValue) > lSize Then
            AppModule.ShowMessage("The default value is longer than the column size.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Me.DefaultValueBox.Focus()
            Exit Sub
        End If

        lDefault = lValue
        lNotes = Trim(Me.FieldNotesBox.Text)
        lCaption = Trim(Me.FieldCaptionBox.Text)

        Try
            ' Metadata and table name are fetched again from the stored table name and field
            ' index, as in Load.
            Dim lFieldDefinition As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(lEOSTableName).Options
            Dim lTableName As String = lFieldDefinition.GetTableNameAt(lEOSField)
            ' The action follows lIsEdit: True sends NewColumn and False sends EditColumn. The
            ' call returns an error text, which is empty on success.
            lErrorCode = lFieldDefinition.ApplyColumnChange(CType(IIf(lIsEdit, AppConstants.EditAction.NewColumn, AppConstants.EditAction.EditColumn), AppConstants.EditAction), lTableName, lFieldName, lDataType, lSize, lScale, lNotes, lCaption, lDefault, 0, "")

            ' When an error text comes back, the dialog stays open for correction.
            If lErrorCode <> "" Then
                AppModule.ShowMessage(lErrorCode, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Else
                lIsNewField = False
                Me.Close()
            End If

        Catch ex As Exception
            ' Exceptions are passed to FormatErrorMessage, and the dialog stays open with
            ' lIsNewField still True.
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

End Class
