' Exports the bound record's data to Excel through NetOffice. SaveDocument checks its
' preconditions and resolves the code, target path, column importer and source row. It then
' prepares a worksheet and either activates it or passes it to ReportExporter and closes its
' workbook. PopulateSheet copies a source record into a target-table record and writes it, with a
' detail view, into slot 0 of the cached report configuration. LoadRows maps field names to
' worksheet columns by resolving prefixed range names. All three methods depend on the shared
' _cacheKey and _exportMode, and Option Compare Text makes the plain = string tests
' case-insensitive.
Option Compare Text

Imports Excel = NetOffice.ExcelApi

Partial Friend Class ComInteropHelpers


#Region "DOM"

    ''' <summary>
    ''' In automatic mode the code is a fixed value, the path comes from settings, the importer
    ''' stays Nothing and no row lookup happens. Manual mode takes each of these from the instance
    ''' and the report configuration. Every validation failure shows a message and returns before
    ''' any Excel option is changed.
    ''' </summary>
    Public Sub SaveDocument(ByVal row As TypedDataRow, ByVal automatic As Boolean, ByVal exportNow As Boolean)

#Region "DOM"

        Dim sheet As Excel.Worksheet

        Dim importer As ColumnMetadataImporter
        Dim code As String = ""
        Dim path As String = ""

        Dim export, newBook, clearData, keepLayout As Boolean
        Dim suffix As String

#End Region

        importer = Nothing

        ' An unbound instance cannot export, so this check comes before any other.
        If Not _isBound Then
            AppModule.ShowMessage([Module].x(Of String)(-1627775428), CType([Module].y(Of Integer)(1031411748), MsgBoxStyle), AppModule.DefaultCaption)
            Exit Sub
        End If

        sheet = Nothing

        ' The export lock is consulted only for manual saves in mode 0, and only when the Custom2
        ' setting is not blank.
        If Not automatic Then
            If _exportMode = 0 Then
                If AppModule.ActiveConfig(AppConstants.SettingKey.Custom2) <> AppConstants.Constants.Blank Then

                    If IsExportLocked() Then Exit Sub

                End If
            End If
        End If

        Try

            export = exportNow
            If Not export Then
                ' When the caller did not request an export, a boolean setting can still enable
                ' it. A value CBool cannot convert throws and is reported by the outer Catch.
                export = CBool(AppModule.ActiveConfig(CType([Module].s(Of Integer)(1969245781), AppConstants.SettingKey)))
            End If

            If export OrElse automatic Then

                '*** COMPRUEBO IMPORTACION PERMITIDA ***
                suffix = ReportExporter.BuildReportSuffix(_exportMode)
                ' A non-empty suffix is taken as a refusal and is itself shown as the message
                ' text.
                If suffix <> "" Then
                    AppModule.ShowMessage(suffix, CType([Module].s(Of Integer)(2075671064), MsgBoxStyle), AppModule.DefaultCaption)
                    Exit Sub
                End If

                '*** NECESITO COLUMNA CODIGO ***
                If Not automatic Then

                    ' The code comes from the instance's own default indexer. Nothing or an empty
                    ' string aborts, because both the path message and the row lookup need the
                    ' code.
                    code = CStr(Me(ColumnName))
                    If code Is Nothing OrElse code = "" Then
                        AppModule.ShowMessage([Module].v(Of String)(1824788642) & ErrorTitle & [Module].v(Of String)(989293270), CType([Module].s(Of Integer)(367772429), MsgBoxStyle), AppModule.DefaultCaption)
                        Exit Sub
                    End If

                Else
                    code = [Module].s(Of String)(-178182350)
                End If

                If Not automatic Then

                    path = GetTargetPath()
                    If path Is Nothing OrElse Len(path) < 1 Then
                        AppModule.ShowMessage([Module].r(Of String)(432557674) & ErrorTitle & [Module].u(Of String)(-1870936351) & code & [Module].t(Of String)(2029473350) & ErrorTitle & [Module].s(Of String)(-1161762223) & _footerText & [Module].s(Of String)(1891371807), CType([Module].t(Of Integer)(-224879098), MsgBoxStyle), AppModule.DefaultCaption)
                        Exit Sub
                    End If

                Else

                    ' Automatic saves read the destination from settings instead of calling
                    ' GetTargetPath, and an empty value aborts.
                    path = CStr(AppModule.ActiveConfig(CType([Module].r(Of Integer)(1431970910), AppConstants.SettingKey)))
                    If path = "" Then
                        AppModule.ShowMessage([Module].u(Of String)(-1670888285), CType([Module].u(Of Integer)(32367108), MsgBoxStyle), AppModule.DefaultCaption)
                        Exit Sub
                    End If

                End If

                If Not automatic Then

                    ' Only manual saves resolve an importer, so ExportSheetReport receives Nothing
                    ' in automatic mode.
                    importer = ExcelExportHelper.ReportConfigs(_cacheKey).Options
                    If importer Is Nothing Then
                        AppModule.ShowMessage([Module].y(Of String)(1608748436), CType([Module].v(Of Integer)(-1370048025), MsgBoxStyle), AppModule.DefaultCaption)
                        Exit Sub
                    End If

                Else
                    importer = Nothing
                End If

                If Not automatic Then

                    ' A row supplied by the caller is used as given. Only a missing row is looked
                    ' up by code, and a lookup exception is shown with its message rather than
                    ' rethrown.
                    If row Is Nothing Then

                        Try

                            row = ExcelExportHelper.ReportConfigs(_cacheKey).Options.LookupRecord(TableName, code)

                            If row Is Nothing Then

                                AppModule.ShowMessage([Module].s(Of String)(1578646125) & ErrorTitle & [Module].w(Of String)(-1685534814) & ErrorTitle & [Module].u(Of String)(1276906860) & code & [Module].w(Of String)(-1249125392), CType([Module].y(Of Integer)(1031411748), MsgBoxStyle), AppModule.DefaultCaption)
                                Exit Sub

                            End If

                        Catch ex As Exception
                            AppModule.ShowMessage([Module].r(Of String)(630516535) & ErrorTitle & [Module].w(Of String)(1813351977) & ex.Message, CType([Module].r(Of Integer)(-295148428), MsgBoxStyle), AppModule.DefaultCaption)
                            Exit Sub
                        End Try

                    End If

                End If

            End If

            ' Every Exit Sub above runs before this point, so the PushState below and the PopState
            ' after the Try stay paired. This call is undone by the InvokeOnMainForm("") at the
            ' end.
            AppModule.InvokeOnMainForm([Module].v(Of String)(1172077695) & ErrorTitle)

            '*** DEJO DE ESCUCHAR ***
            ExcelExportHelper.ApplicationStates.PushState(New KeyValuePair(Of AppConstants.ApplicationOption, Object)() {
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.ScreenUpdating, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.DisplayAlerts, False),
                New KeyValuePair(Of AppConstants.ApplicationOption, Object)(AppConstants.ApplicationOption.EnableEvents, False)})

            ' The default is a new, cleared workbook that does not keep its layout, and only an
            ' export with a matching setting changes it. The first matching test wins: if both
            ' settings match, newBook and clearData are False and keepLayout is True.
            newBook = True
            clearData = True
            keepLayout = False

            If export Then

                If StrComp(CStr(AppModule.ActiveConfig(CType([Module].w(Of Integer)(-1295269993), AppConstants.SettingKey))), [Module].s(Of String)(-1784694292), CompareMethod.Text) = 0 Then
                    newBook = False
                    clearData = False
                    keepLayout = True
                ElseIf StrComp(CStr(AppModule.ActiveConfig(CType([Module].y(Of Integer)(546454623), AppConstants.SettingKey))), [Module].x(Of String)(-712556344), CompareMethod.Text) = 0 Then
                    newBook = False
                    clearData = True
                    keepLayout = True
                End If

            End If

            '*** PRECARGO LA COLUMNAS DE CONTROL DE REGISTROS ***
            Err.Clear()
            ' PrepareWorksheet's failure is detected through the Err object, not an exception. The
            ' Err.Clear before the call stops an earlier error from being misread as a failure
            ' here, and a detected failure skips both the activate and the export.
            sheet = PrepareWorksheet(newBook, clearData, keepLayout)

            If Err.Description <> "" Then

                AppModule.FormatErrorMessage(SessionId, New ApplicationException([Module].u(Of String)(976834761) & ErrorTitle & [Module].u(Of String)(-2011992449) & Err.Description), "", False)

            ElseIf Not export Then

                ' Without an export, the prepared workbook is activated and left open for the
                ' user.
                CType(sheet.Parent, Excel.Workbook).Activate()

            Else

                ReportExporter.ExportSheetReport(SessionId, path, importer, sheet, row, automatic)

                Try
                    ' After the export, the workbook is closed without saving, and close errors
                    ' are swallowed so the cleanup below still runs.
                    CType(sheet.Parent, Excel.Workbook).Close(False)
                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
            AppModule.FormatErrorMessage(SessionId, ex, "", False)
        End Try

        ' This cleanup runs after success and after a caught exception, but not after the early
        ' Exit Sub returns. It cancels any cut/copy mode, restores the pushed application options
        ' and clears the main-form text.
        ExcelExportHelper.ExcelApplication.CutCopyMode = 0
        ExcelExportHelper.ApplicationStates.PopState()
        AppModule.InvokeOnMainForm("")

    End Sub

    ''' <summary>
    ''' When row is Nothing, both the row and the detail view are resolved from the instance's code.
    ''' When a row is supplied, view must be supplied too, because view.ToTable is called in every
    ''' case.
    ''' </summary>
    Public Sub PopulateSheet(ByVal row As TypedDataRow, ByVal view As DataView)

#Region "DOM"

        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options
        Dim newRow As TypedDataRow

        Dim table As DataTable

        Dim fieldName, code As String
        Dim lastIndex, index As Integer

#End Region

        If row Is Nothing Then

            code = CStr(Me(ColumnName))
            If code Is Nothing OrElse code = "" Then
                AppModule.ShowMessage([Module].x(Of String)(-679363841), CType([Module].x(Of Integer)(-1348199985), MsgBoxStyle), AppModule.DefaultCaption)
                Exit Sub
            End If

            row = importer.LookupRecord(importer.SourceTable, code)
            If row Is Nothing Then
                AppModule.ShowMessage([Module].v(Of String)(1615932410) & code, CType([Module].t(Of Integer)(1877564430), MsgBoxStyle), AppModule.DefaultCaption)
                Exit Sub
            End If

            view = importer.QueryView(importer.DetailTable, [Module].v(Of String)(-263932177) & code & [Module].y(Of String)(1157135170), [Module].t(Of String)(1115944286), True, False)

        End If

        ' The row is marked as exported before the copy, which also changes a row passed in by the
        ' caller.
        row([Module].r(Of String)(-231019086)) = AppConstants.RecordState.Exported
        importer.LoadRows()

        ' The target record is obtained by looking up an empty code in the target table.
        newRow = importer.LookupRecord(importer.TargetTable, "")

        '*** VALIDO QUE EXISTEN EN LA TABLA TODOS LOS CAMPOS ***
        lastIndex = importer.GetFieldCount(importer.SourceTable) - 1
        index = 0

        ' Copies each source field, by name, that the target table also contains, where -1 means
        ' the field is absent. For example, a source with 10 fields of which 7 exist in the target
        ' copies 7 values and skips the rest silently.
        Do While index <= lastIndex

            fieldName = importer.GetFieldName(importer.SourceTable, index)

            If importer.GetFieldIndex(importer.TargetTable, fieldName) <> -1 Then
                newRow(fieldName) = row(fieldName)
            End If

            index = index + 1
        Loop

        newRow([Module].u(Of String)(1980756554)) = AppConstants.MissingValues.NotSet

        ' ToTable builds a separate DataTable, so the column added below does not change the
        ' view's underlying table.
        table = view.ToTable()

        table.Columns.Add([Module].v(Of String)(-1099427549), Type.GetType([Module].w(Of String)(-471323758)))

        '*** INSERTO CON LOS DATOS QUE COMPONEN LOS CAMPOS EN LA TABLA ***
        ExcelExportHelper.ReportConfigs(_cacheKey).GetSlot(0).WriteRecordToSheet(newRow, table.DefaultView)

        ' Once slot 0 has been written, open windows are closed and the Standard sheet is
        ' released, in that order.
        ExcelExportHelper.CloseOpenWindows(SessionId, _cacheKey, True)

        ExcelExportHelper.ReportConfigs(_cacheKey).ReleaseSheet(AppConstants.ExportKind.Standard)

    End Sub

    ''' <summary>
    ''' The caller must pre-size names and columns to at least the number of candidate fields,
    ''' because they are filled by index and only trimmed at the end. Candidate names come from
    ''' table's columns when a table is given, otherwise from the importer field set chosen by
    ''' _exportMode. With rangeOnly, the method only looks for firstRange.
    ''' </summary>
    Private Sub LoadRows(ByRef names() As String, ByRef columns() As Integer, ByRef firstRange As Excel.Range, ByRef count As Integer, ByVal rangeOnly As Boolean, ByVal table As DataTable)

#Region "DOM"

        Dim importer As ColumnMetadataImporter = ExcelExportHelper.ReportConfigs(_cacheKey).Options
        Dim prefix As String
        Dim found As Excel.Range
        Dim address As String
        Dim fieldNames() As String
        Dim fieldSet As Integer, lastIndex As Integer, index As Integer

#End Region

        ' Mode 0 uses its own range-name prefix, and every other mode uses Separator.
        If _exportMode <> 0 Then
            prefix = Separator
        Else
            prefix = [Module].v(Of String)(-1386622479)
        End If

        ' Layout mode resolves a fixed range instead of choosing a field set. Layout and any mode
        ' not listed leave fieldSet at 0.
        If _exportMode = 0 Then
            fieldSet = importer.ExtendedTable
        ElseIf _exportMode = AppConstants.ExportKind.Codes Then
            fieldSet = importer.ExtendedTable
        ElseIf _exportMode = AppConstants.ExportKind.Inventory Then
            fieldSet = importer.TargetTable
        ElseIf _exportMode = AppConstants.ExportKind.Catalog Then
            fieldSet = importer.TargetTable
        ElseIf _exportMode = AppConstants.ExportKind.Pricing Then
            fieldSet = importer.TargetTable
        ElseIf CInt(_exportMode) = [Module].w(Of Integer)(806985055) Then
            fieldSet = importer.TargetTable
        ElseIf _exportMode = AppConstants.ExportKind.Variants Then
            fieldSet = importer.AlternateTable
        ElseIf _exportMode = AppConstants.ExportKind.Layout Then
            firstRange = _worksheet.Range([Module].x(Of String)(1305319533))
            ' With rangeOnly, the fixed range is the result. Otherwise the loop runs, and because
            ' firstRange is already set, it is not replaced.
            If rangeOnly Then Exit Sub
        End If

        count = 0
        fieldNames = Nothing

        '*** SI ME HAN MANDADO UN CAMPO DE PARAMETRIZACION, DEFINO QUE INFORMO PARA CADA UNO DE ELLOS ***
        If table Is Nothing Then
            fieldNames = importer.GetFieldNames(fieldSet)
            lastIndex = fieldNames.Length - 1
        Else
            lastIndex = table.Columns.Count - 1
        End If

        For index = 0 To lastIndex

            If table Is Nothing Then
                address = prefix & fieldNames(index)
            Else
                address = prefix & table.Columns(index).ColumnName
            End If

            Try

                ' Range throws when the name does not resolve on _worksheet, and such fields are
                ' skipped without being counted.
                found = _worksheet.Range(address)

            Catch ex As Exception
                Continue For
            End Try

            If found Is Nothing Then Continue For

            ' firstRange becomes the first resolved range in a visible column, and only when the
            ' caller passed Nothing. Ranges in hidden columns are still recorded below.
            If firstRange Is Nothing Then
                If found.EntireColumn.Hidden = False Then
                    firstRange = found
                    If rangeOnly Then Exit Sub
                End If
            End If

            If Not rangeOnly Then

                If table Is Nothing Then
                    names(count) = fieldNames(index)
                Else
                    names(count) = table.Columns(index).ColumnName
                End If

                columns(count) = found.Column

            End If

            ' count includes every resolved range, whether or not its column is hidden.
            count = count + 1
        Next

        '*** DEVUELVO UN ARRAY CON LAS POSICIONES DEL RANGO GRABADO ***
        ReDim Preserve names(count - 1)
        ' Both arrays are trimmed to count. For example, 8 candidates with 5 resolving give 5
        ' entries, and 0 resolving gives empty arrays.
        ReDim Preserve columns(count - 1)

    End Sub

#End Region

End Class
