' Keeps per-source column and window settings in XML files, using a catalog file that maps a
' storage mode, data path and title to a definition file. The constructor reads the importer's
' settings, then LoadDefinitions finds or registers the catalog entry and loads that file. If no
' usable set comes back, a default set is built from an embedded resource. Each row is then
' reconciled with the importer's column lists through SyncColumns and saved once if anything
' changed. Window bounds are read from and written to rows of the same in-memory set, which
' reaches disk only through SaveDataSet. Option Compare Text makes StrComp, Like, Replace, Split
' and string equality in this file ignore case.
Option Compare Text

Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Friend Class XmlTableStore

    ''' <summary>
    ''' Catalog file name, always joined after AppModule.RetryLabel when the catalog is checked,
    ''' read or written.
    ''' </summary>
    Private _fileName As String
    Private _pageSize As Integer
    Private _sourcePath As String
    ''' <summary>
    ''' Declared WithEvents so OnImporterStatus receives the importer's _HK event; setting it to
    ''' Nothing in Release also detaches that handler.
    ''' </summary>
    Private WithEvents _importer As ColumnMetadataImporter
    Private _defaultWidth, _defaultHeight As Integer
    ''' <summary>
    ''' Full path of the XML file behind _data, taken from the catalog or newly created by
    ''' LoadDefinitions; SaveDataSet writes to it.
    ''' </summary>
    Private _definitionFile As String
    Private _dataPath As String
    ''' <summary>
    ''' Mode and title come from the importer; together with _dataPath they key the catalog lookup
    ''' and choose the base of a new file name.
    ''' </summary>
    Private _mode As AppConstants.StorageMode
    Private _title As String
    Private _defaultLeft, _defaultTop, _defaultMode As Integer
    ''' <summary>
    ''' In-memory catalog rows (an Integer column and three String columns when created fresh),
    ''' persisted by SaveCatalog.
    ''' </summary>
    Private _catalog As TypedDataTable
    ''' <summary>
    ''' Stays Nothing if the constructor exits early, which RemoveByName checks before doing
    ''' anything.
    ''' </summary>
    Private _data As DataSet

    ''' <summary>
    ''' Nothing until LoadDefinitions has found or created a catalog entry.
    ''' </summary>
    Public ReadOnly Property FilePath() As Object
        Get
            Return _definitionFile
        End Get
    End Property

    Public Sub New(ByVal pageSize As Integer, ByVal sourcePath As String, ByVal importer As ColumnMetadataImporter)

        Dim table As TypedDataTable = Nothing, changed As Boolean, definitions As DataSet = Nothing
        Dim tuples As TypedDataTable

        _pageSize = pageSize
        _sourcePath = sourcePath
        _importer = importer
        ' These three must be set before LoadDefinitions runs, because it uses them for both the
        ' lookup and any new entry.
        _mode = _importer.Mode
        _title = _importer.Title
        _dataPath = _importer.FilePath
        definitions = LoadDefinitions()
        If definitions IsNot Nothing Then
            ' A loaded set is kept only if it has the named table and that table's filter matches
            ' at least one row; otherwise it is discarded and defaults are used.
            If definitions.Tables.Contains("") Then
                table = CType(definitions.Tables(""), TypedDataTable)
                If table.Select("").Length = 0 Then
                    definitions.Dispose()
                    definitions = Nothing
                End If
            Else
                definitions = Nothing
            End If
            If definitions IsNot Nothing Then
                If table.Select("").Length = 0 Then
                    definitions.Dispose()
                    definitions = Nothing
                End If
            End If
        End If

        ' The default set is three empty tables plus the tables merged from the schema and data in
        ' Resources2.TextResource01; AddWithKey carries primary keys across.
        If definitions Is Nothing Then
            Try
                definitions = New DataSet
                definitions.DataSetName = ""
                Call AddTable(definitions, "")
                Call AddTable(definitions, "")
                Call AddTable(definitions, "")

                Dim schemaSet As New DataSet()
                schemaSet.ReadXml(New StringReader(Resources2.TextResource01), XmlReadMode.ReadSchema)
                definitions.Merge(schemaSet.Tables("Categories"), False, MissingSchemaAction.AddWithKey)
                definitions.Merge(schemaSet.Tables("datacat"), False, MissingSchemaAction.AddWithKey)
                definitions.Merge(schemaSet.Tables(""), False, MissingSchemaAction.AddWithKey)
                schemaSet.Dispose()
                schemaSet = Nothing
            Catch ex As Exception
                AppModule.ShowMessage("Could not create personality definitions." & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
                ' Leaves _data unset, so later calls that read _data either return early or fail.
                Exit Sub
            End Try
        End If

        Me._data = definitions
        changed = False
        ' SyncColumns only ever sets changed to True, so the flag builds up across all rows and
        ' triggers a single save.
        tuples = CType(_data.Tables(""), TypedDataTable)
        Try
            For index As Integer = 0 To tuples.Rows.Count - 1
                Call SyncColumns(index, changed)
            Next
        Catch ex As Exception
            AppModule.ShowMessage("Could not set up personality definitions." & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
        End Try
        If changed Then
            Call SaveDataSet()
        End If
    End Sub

    ''' <summary>
    ''' Because _importer is WithEvents, clearing it stops further importer events from reaching
    ''' RemoveByName.
    ''' </summary>
    Friend Sub Release()
        _importer = Nothing
    End Sub

    ''' <summary>
    ''' Works in three stages: open or create the catalog, find or register this source's entry,
    ''' then read the definition file. It returns Nothing on any error, on a newly registered entry,
    ''' on a missing file or on a file without Categories; the caller then builds defaults.
    ''' _definitionFile still points at the new name, so those defaults are saved there.
    ''' </summary>
    Private Function LoadDefinitions() As DataSet
        Const DefinitionCode As String = "Personality defn code"
        Dim rows As TypedDataRow()
        Dim changed As Boolean
        Dim newRow As TypedDataRow
        Dim result As DataSet
        Dim loaded As DataSet

        Try
            ' A new catalog exists only in memory until an entry is added and SaveCatalog runs.
            If Not My.Computer.FileSystem.FileExists(AppModule.RetryLabel & _fileName) Then
                _catalog = New TypedDataTable
                _catalog.TableName = ""
                _catalog.Columns.Add("", GetType(Integer))
                _catalog.Columns.Add("", GetType(String))
                _catalog.Columns.Add("", GetType(String))
                _catalog.Columns.Add("", GetType(String))
            Else
                _catalog = New TypedDataTable
                _catalog.TableName = ""
                _catalog.LoadFromXml(AppModule.RetryLabel & _fileName)
            End If
        Catch ex As Exception
            AppModule.FormatErrorMessage(0, ex, "" & DefinitionCode & "" & AppModule.RetryLabel & _fileName, False)
            Return Nothing
        End Try

        Try
            ' In _mCA mode the lookup filter uses only the data path; in other modes it also
            ' includes the title.
            If _mode = AppConstants.StorageMode._mCA Then
                rows = CType(_catalog.Select("" & Replace(_dataPath, "", "") & ""), TypedDataRow())
            Else
                rows = CType(_catalog.Select("" & Replace(_dataPath, "", "") & "" & _title & ""), TypedDataRow())
            End If

            ' An empty match marks the entry as missing; with several matches, the first row's
            ' file is used.
            If rows IsNot Nothing Then
                If IsArray(rows) Then
                    If rows.Length >= 1 Then
                        _definitionFile = CStr(rows(0)(""))
                    Else
                        changed = True
                    End If
                Else
                    changed = True
                End If
            Else
                changed = True
            End If

            ' Registers mode, path, title and an unused file name and saves the catalog at once;
            ' it returns Nothing because no definition file exists yet.
            If changed Then
                newRow = CType(_catalog.NewRow, TypedDataRow)
                newRow("") = _mode
                newRow("") = _dataPath
                newRow("") = _title
                _definitionFile = CreateFileName()
                newRow("") = _definitionFile
                _catalog.Rows.Add(newRow)
                Call SaveCatalog()
                Return Nothing
            End If
        Catch ex As Exception
            AppModule.ShowMessage("Problem reverting to default personality - " & DefinitionCode & ", default personality may has not been saved - " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Return Nothing
        End Try

        ' The catalog can still name a file that has since been removed; defaults are used then.
        If Not My.Computer.FileSystem.FileExists(_definitionFile) Then
            Return Nothing
        End If

        ' The target tables are created first so the loaded tables merge into them;
        ' MissingSchemaAction.Add brings columns from the file without keys.
        Try
            result = New DataSet
            result.DataSetName = "PersonalitySet"
            Call AddTable(result, "")
            Call AddTable(result, "")
            Call AddTable(result, "")
            loaded = New DataSet
            loaded.ReadXml(_definitionFile, XmlReadMode.ReadSchema)
            ' A file without a Categories table is treated as unusable rather than partly loaded.
            If Not loaded.Tables.Contains("Categories") Then
                Return Nothing
            End If

            result.Tables("").Merge(loaded.Tables(""), False, MissingSchemaAction.Add)
            result.Tables("datacat").Merge(loaded.Tables(""), False, MissingSchemaAction.Add)
            result.Tables("").Merge(loaded.Tables("Categories"), False, MissingSchemaAction.Add)
            loaded.Dispose()
            loaded = Nothing
        Catch ex As Exception
            AppModule.ShowMessage("Problem updating default personality - " & DefinitionCode & ", default personality may has not been saved - " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Return Nothing
        End Try

        Return result
    End Function

    Private Sub AddTable(ByVal target As DataSet,
                         ByVal tableName As String)

        Dim table As New TypedDataTable(tableName)
        target.Tables.Add(table)
    End Sub

    ''' <summary>
    ''' Writing the schema alongside the rows keeps the column types with the file; failures are
    ''' shown to the user, not thrown.
    ''' </summary>
    Private Sub SaveCatalog()
        Try
            _catalog.WriteXml(AppModule.RetryLabel & _fileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            AppModule.ShowMessage("" & AppModule.RetryLabel & _fileName & "" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
        End Try
    End Sub

    ''' <summary>
    ''' Does not delete rows directly: it runs SyncColumns on each row whose key equals name
    ''' (ignoring case), which may add or remove column rows, then saves once if anything changed.
    ''' </summary>
    Public Sub RemoveByName(ByVal name As String)

        If _catalog Is Nothing Then
            Exit Sub
        End If
        If _data Is Nothing Then
            Exit Sub
        End If

        Dim table As TypedDataTable = CType(_data.Tables(""), TypedDataTable)
        Dim changed As Boolean = False
        Dim index As Integer = 0
        Dim lastIndex As Integer = table.Rows.Count - 1
        While index <= lastIndex
            If StrComp(CStr(table.Rows(index)("")), name) = 0 Then
                Call SyncColumns(index, changed)
            End If
            index = index + 1
        End While

        If changed Then
            Call SaveDataSet()
        End If
    End Sub

    ''' <summary>
    ''' Makes a row's column entries match the importer in two passes. It adds an entry for each
    ''' custom column the importer reports that the view lacks, then deletes entries whose names are
    ''' missing from the imported column names. It also clears tuple fields that refer to deleted
    ''' entries. changed is only ever set, never reset.
    ''' </summary>
    Private Sub SyncColumns(ByVal rowIndex As Integer,
                            ByRef changed As Boolean)

        Dim columnName As String
        Dim importIndex, index, position As Integer
        Dim missingNames As String
        Dim importNames() As String
        Dim knownNames() As String
        Dim tupleRow As TypedDataRow
        Dim columnView As DataView
        Dim columnTable As TypedDataTable
        Dim found As Boolean
        Dim parts() As String
        Dim newRow As TypedDataRow
        Dim storedNames As String
        Dim newNames As String = ""

        If rowIndex < 0 Or rowIndex > _data.Tables("").Rows.Count - 1 Then
            Exit Sub
        End If

        tupleRow = CType(_data.Tables("").Rows(rowIndex), TypedDataRow)
        ' The view holds the current column rows belonging to this tuple row, so rows deleted
        ' below drop out of it.
        columnView = CreateView(tupleRow)
        columnTable = CType(_data.Tables("datacat"), TypedDataTable)
        importIndex = _importer.GetTableIndex(CStr(tupleRow("")))
        importNames = _importer.GetCustomColumns(importIndex)
        knownNames = _importer.GetImportedColumnNames(importIndex)

        If importNames IsNot Nothing Then
            For index = 0 To UBound(importNames)
                found = False
                For position = 0 To columnView.Count - 1
                    If StrComp(CStr(columnView(position)("")), importNames(index)) = 0 Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ' Missing names are gathered into one delimited string and split again before
                    ' rows are added.
                    newNames = newNames & IIf(newNames = "", "", "") & importNames(index)
                End If
            Next

            If newNames <> "" Then
                parts = Split(newNames, "")
                For index = 0 To UBound(parts)
                    newRow = CType(columnTable.NewRow, TypedDataRow)
                    newRow("") = tupleRow("")
                    newRow("") = parts(index)
                    newRow("") = True
                    newRow("") = True
                    newRow("") = (newRow("") = 0 OrElse newRow("") = 0)
                    newRow("") = _defaultWidth
                    ' The order value is taken from the view's count at the moment each new row is
                    ' built.
                    newRow("") = columnView.Count + 1
                    newRow("") = parts(index)
                    columnTable.Rows.Add(newRow)
                Next
                changed = True
            End If
        End If

        missingNames = ""
        ' Names are upper-cased before comparison, so a difference only in case does not count as
        ' missing.
        For index = columnView.Count - 1 To 0 Step -1
            columnName = CStr(columnView(index)(""))
            columnName = columnName.ToUpper
            position = Array.FindIndex(knownNames, Function(item) item.ToUpper = columnName)
            If position = -1 Then
                missingNames = missingNames & IIf(missingNames = "", "", "") & columnName
                storedNames = CStr(tupleRow(""))
                If storedNames <> "" Then
                    ' A stored value equal to the missing names gathered so far, in full or as its
                    ' leading part, is cleared.
                    If StrComp(missingNames, storedNames) = 0 OrElse StrComp(Left(storedNames, Len(missingNames) + 1), missingNames & "") = 0 Then
                        tupleRow("") = ""
                    End If
                End If
                If CStr(tupleRow("")) Like columnName & "" Then
                    tupleRow("") = ""
                End If
            End If
        Next

        ' Deleting only after the scan keeps view positions stable while scanning; the match works
        ' on the upper-cased names because StrComp ignores case here.
        If missingNames <> "" Then
            changed = True
            parts = Split(missingNames, "")
            For index = 0 To UBound(parts)
                For position = 0 To columnView.Count - 1
                    If StrComp(parts(index), CStr(columnView(position)(""))) = 0 Then
                        columnView(position).Row.Delete()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' The base is the title, or the data path's file name without extension in _mCA mode, with
    ''' invalid file-name characters stripped ("Sales/Q1" becomes "SalesQ1"). If that name is taken,
    ''' a counter starting at 1 is raised until the formatted name is unused; the result carries the
    ''' AppModule.RetryLabel prefix.
    ''' </summary>
    Private Function CreateFileName() As String
        Dim baseName As String
        Dim invalidChars() As Char
        Dim index As Integer
        Dim counter As Integer = 1
        Dim fileName As String = ""

        If _mode <> AppConstants.StorageMode._mCA Then
            baseName = _title
        Else
            baseName = Path.GetFileNameWithoutExtension(_dataPath)
        End If

        invalidChars = Path.GetInvalidFileNameChars
        For index = 0 To UBound(invalidChars)
            If InStr(baseName, CStr(invalidChars(index))) <> 0 Then
                baseName = Replace(baseName, CStr(invalidChars(index)), "")
            End If
        Next

        fileName = baseName & ""
        If My.Computer.FileSystem.FileExists(AppModule.RetryLabel & fileName) Then
            ' Doubling braces makes String.Format keep a title such as "A{1}" literal, so only the
            ' placeholder added after escaping is filled with the counter.
            baseName = baseName.Replace("{", "{{").Replace("}", "}}") & ""
            fileName = String.Format(baseName, counter)
            While My.Computer.FileSystem.FileExists(AppModule.RetryLabel & fileName)
                counter = counter + 1
                fileName = String.Format(baseName, counter)
            End While
        End If

        Return AppModule.RetryLabel & fileName
    End Function

    ''' <summary>
    ''' Errors are shown, not rethrown, so a failed re-sync does not propagate back into the
    ''' importer that raised the event.
    ''' </summary>
    Private Sub OnImporterStatus(ByVal name As String) Handles _importer._HK
        Try
            Call RemoveByName(name)
        Catch ex As Exception
            AppModule.ShowMessage("" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
        End Try
    End Sub

    ''' <summary>
    ''' The record's minimum size is applied first. A saved maximized flag wins over stored bounds.
    ''' A position of exactly (-32000, -32000) centres the window on the primary screen. The record
    ''' is returned whenever one is found, and Nothing otherwise.
    ''' </summary>
    Public Function RestoreWindowBounds(ByVal name As String,
                                        ByVal window As Form) As TypedDataRow
        Dim leftPos, topPos, width, height As Integer
        Dim result As TypedDataRow = Nothing
        Dim record As TypedDataRow

        record = FindWindowRecord(name)
        If record IsNot Nothing Then
            window.MinimumSize = New Size(CInt(record("")), CInt(record("")))
            If CBool(record("")) Then
                window.WindowState = FormWindowState.Maximized
                result = record
            Else
                width = CInt(record(""))
                height = CInt(record(""))
                leftPos = CInt(record(""))
                topPos = CInt(record(""))
                If Not (leftPos = -32000 And topPos = -32000) Then
                    ' The window is maximized only when all four values are negative. For example,
                    ' left -1000 with width 800 and top -900 with height 600 give -200 and -300,
                    ' so it is maximized.
                    If leftPos >= 0 OrElse topPos >= 0 OrElse leftPos + width >= 0 OrElse topPos + height >= 0 Then
                        window.SetBounds(leftPos, topPos, width, height)
                        result = record
                    Else
                        window.WindowState = FormWindowState.Maximized
                        result = record
                    End If
                Else
                    ' CInt rounds halves to even, so on a 1920-wide screen a width of 801 gives
                    ' (1119)/2 = 559.5 and a left of 560.
                    window.SetBounds(CInt((Screen.PrimaryScreen.Bounds.Width - width) / 2), CInt((Screen.PrimaryScreen.Bounds.Height - height) / 2), width, height)
                    result = record
                End If
            End If
        Else
            result = Nothing
        End If

        Return result
    End Function

    ''' <summary>
    ''' Updates the row only while the window is visible and not minimized, so minimized geometry
    ''' never overwrites good values. Nothing is written to disk; callers must call SaveDataSet. The
    ''' record is returned whether or not it was updated.
    ''' </summary>
    Public Function SaveWindowBounds(ByVal name As String,
                                     ByVal window As Form) As TypedDataRow
        Dim result As TypedDataRow
        Dim record As TypedDataRow
        record = FindWindowRecord(name)
        If record Is Nothing Then
            result = Nothing
        Else
            If window.Visible AndAlso window.WindowState <> FormWindowState.Minimized Then
                record("") = window.Width
                record("") = window.Height
                record("") = window.WindowState = FormWindowState.Maximized
                record("") = window.Left
                record("") = window.Top
            End If
            result = record
        End If

        Return result
    End Function

    Private Function FindWindowRecord(ByVal name As String) As TypedDataRow
        Dim record As TypedDataRow
        Try
            ' With no match, indexing the empty array throws, and the catch turns that into a
            ' message and Nothing.
            record = CType(CType(_data.Tables(""), TypedDataTable).Select("Name='" & name & "'"), TypedDataRow())(0)
        Catch ex As Exception
            AppModule.ShowMessage("Default quals could not be checked for " & name, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, AppModule.DefaultCaption)
            record = Nothing
        End Try

        Return record
    End Function

    ''' <summary>
    ''' An empty value is matched with ='' instead of the general filter. No match makes rows(0)
    ''' throw, and the catch rethrows it, so callers must handle the exception.
    ''' </summary>
    Public Function FindRecordByColumn(ByVal name As String,
                                       ByVal value As String) As TypedDataRow
        Dim rows() As TypedDataRow = Nothing
        Dim result As TypedDataRow
        Dim table As TypedDataTable

        Try
            table = CType(_data.Tables(""), TypedDataTable)
            If value <> "" Then
                rows = CType(table.Select("" & name & "" & value & ""), TypedDataRow())
            Else
                rows = CType(table.Select("" & name & "=''"), TypedDataRow())
            End If
            result = rows(0)
        Catch ex As Exception
            Throw
        End Try

        Return result
    End Function

    Public Function CreateView(ByVal row As TypedDataRow) As DataView
        Dim view As DataView = Nothing
        Dim table As TypedDataTable
        Dim tid As Integer

        Try
            tid = CInt(row(""))
            table = CType(_data.Tables(""), TypedDataTable)
            ' The view filters by the row's integer id and shows only current rows, which
            ' SyncColumns relies on to skip deleted entries.
            view = New DataView(table, "" & CStr(tid), "", DataViewRowState.CurrentRows)
        Catch ex As Exception
            Throw
        End Try

        Return view
    End Function

    ''' <summary>
    ''' Writes the whole set with its schema; a failure is only shown as an information message, so
    ''' callers cannot tell whether the save succeeded.
    ''' </summary>
    Public Sub SaveDataSet()
        Try
            _data.WriteXml(_definitionFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            AppModule.ShowMessage("" & _definitionFile & "" & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
        End Try
    End Sub
End Class
