' Wraps one report worksheet for an Excel add-in built on NetOffice and Excel-DNA. It finds the
' sheet, switches its protection, checks that required workbook names exist, blanks the cells
' behind them and frees the COM objects it holds. When _isBound is set,
' ExcelExportHelper.ReportConfigs under _cacheKey supplies both the protection password and the
' workbook from which ResolvedSheet reopens the sheet. Once ReleaseResources has run,
' ResolvedSheet returns Nothing. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

Imports NetOffice
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports System.Drawing
Imports ExcelDna.Integration

Partial Friend Class ComInteropHelpers

    Private _pathPrefix As String = ""
    Private _separatorText As String = "REPORT OPTIONS"
    Private WithEvents WatchedSheet As NetOffice.ExcelApi.Worksheet
    Private _worksheet As NetOffice.ExcelApi.Worksheet
    Private _primarySheetName As String
    Private _fallbackSheetName As String
    Private SessionId As Integer
    Private _cacheKey As String
    Private _exportMode As AppConstants.ExportKind
    Private Separator As String
    Private ErrorTitle As String
    Private ColumnName As String
    Private _titleText As String
    Private TableName As String
    Private _labelKey As String
    Private _footerText As String
    Private _noteText As String
    Private _dataPath As String
    Private KeyColumn As String
    Private ValueColumn As String
    Private _isLoaded, _isBound As Boolean
    Private WithEvents TagInfo As ExcelPaneZoom
    Private WithEvents SecondarySheet As NetOffice.ExcelApi.Worksheet
    Private ColumnIndexes() As Integer
    Private RowValues(6)() As String

    ' -----------------------------------------------------------------------
    ' Variables generales
    ' -----------------------------------------------------------------------


    Private _columnSet As SheetRowScanner
    Private _sheetVersion As Integer
    ''' <summary>
    ''' Thirteen entries; both ValidateKeyNames and ClearKeyCells walk every one of them and test
    ''' each with HasDefinedName.
    ''' </summary>
    Private _keyNames As String() = {"", "", "", "", "", "", "", "", "", "", "", "", ""}


#Region "Constructors & Destructors"

    ''' <summary>
    ''' While unbound this returns Nothing even if _columnSet has been created.
    ''' </summary>
    Friend ReadOnly Property Tracker As SheetRowScanner
        Get

            If _isBound Then
                Return _columnSet
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Separator is also put in front of each missing name in the ValidateKeyNames message.
    ''' </summary>
    Friend ReadOnly Property BasePath As String
        Get
            Return Separator
        End Get
    End Property

    Friend Property SelectionEnabled As Boolean
        Get
            ' The getter reads the cached _worksheet directly, not through ResolvedSheet.
            Return _worksheet.ProtectContents
        End Get
        Set(value As Boolean)

            If _isBound Then

                ' A bound sheet uses the stored password setting; when it is empty, it protects
                ' and unprotects without a password.
                Dim password As String = CStr(ExcelExportHelper.ReportConfigs(_cacheKey).LoadValue(AppConstants.SettingKey2._S8))

                If value Then

                    If password = "" Then
                        _worksheet.Protect("", False)
                    Else
                        _worksheet.Protect(password, False)
                    End If

                    ' Locks selection to unlocked cells, so users cannot select locked cells while
                    ' protection is on.
                    _worksheet.EnableSelection = XlEnableSelection.xlUnlockedCells

                Else

                    If password <> "" Then
                        _worksheet.Unprotect(password)
                    Else
                        _worksheet.Unprotect()
                    End If

                End If

                ' TagInfo.ClearTag runs only when the sheet is being unlocked.
                If Not value Then

                    If TagInfo IsNot Nothing Then
                        TagInfo.ClearTag()
                    End If

                End If

            Else

                ' An unbound sheet always toggles protection without a password and leaves
                ' EnableSelection unchanged.
                If value Then
                    _worksheet.Protect()
                Else
                    _worksheet.Unprotect()
                End If

            End If

        End Set
    End Property


    Public ReadOnly Property HasRequiredKeys As Boolean
        Get
            ' And is not short-circuiting, so both lookups always run.
            Return (HasDefinedName("241000_VNR") And HasDefinedName(""))
        End Get
    End Property

    Public ReadOnly Property ResolvedSheet As NetOffice.ExcelApi.Worksheet

        Get

            Dim xl As NetOffice.ExcelApi.Workbook = Nothing

            If _worksheet Is Nothing Then

                Return Nothing

            End If

            ' Reading Name probes whether the wrapper still points at a live sheet. If it does,
            ' the same object is returned; if the read throws, the code falls through to reopen
            ' the sheet.
            Try
                Dim sheetName As String = _worksheet.Name
                Return _worksheet
            Catch ex As Exception
            End Try

            Try

                ' A missing config throws here, and the property returns Nothing while leaving the
                ' old _worksheet in place.
                xl = ExcelExportHelper.ReportConfigs(_cacheKey).Book

                ' Clearing the stale reference means that if neither sheet name resolves, the
                ' field stays Nothing and later calls stop at the first check.
                _worksheet = Nothing

            Catch ex_e As Exception
                Return Nothing
            End Try

            Try
                ' The primary name is tried first; if it throws or returns Nothing, the fallback
                ' name is tried.
                _worksheet = CType(xl.Worksheets(_primarySheetName), NetOffice.ExcelApi.Worksheet)

                If _worksheet IsNot Nothing Then

                    Return _worksheet
                End If

            Catch ex_en As Exception
            End Try

            Try
                _worksheet = CType(xl.Worksheets(_fallbackSheetName), NetOffice.ExcelApi.Worksheet)

                Return _worksheet
            Catch ex_cp As Exception
                Return Nothing

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Order: close the pane helper, release the scanner, then detach the WithEvents sheets, which
    ''' unhooks their Handles handlers. Last, the worksheet's child wrappers are disposed before the
    ''' worksheet itself.
    ''' </summary>
    Friend Sub ReleaseResources()

        If TagInfo IsNot Nothing Then

            TagInfo.Close()
            TagInfo = Nothing

        End If

        If _columnSet IsNot Nothing Then

            _columnSet.Release()
            _columnSet = Nothing

        End If

        WatchedSheet = Nothing
        SecondarySheet = Nothing

        If _worksheet IsNot Nothing Then

            _worksheet.DisposeChildInstances()
            _worksheet.Dispose()
            _worksheet = Nothing

        End If

    End Sub

    Private Sub CreateTagInfo()

        ' Assigning the WithEvents field attaches any handlers declared for TagInfo.
        TagInfo = New ExcelPaneZoom(True, ColorTranslator.FromOle(0), SystemColors.HotTrack, SystemColors.ActiveCaption, Resources2.ImageResource31, Resources2.ImageResource32, Resources2.ImageResource33)


    End Sub

    Friend Sub LoadTagLookup(ByVal importer As ColumnMetadataImporter)

        If _isBound Then

            ' Seven indexes: slots 0, 1 and 6 are looked up by name through GetTableIndex, and
            ' slots 2 to 5 are read from importer members.
            ColumnIndexes = {importer.GetTableIndex(KeyColumn), importer.GetTableIndex(ValueColumn), importer._Y3, importer._YDA, importer._vL, importer._us, importer.GetTableIndex(TableName)}

            ' RowValues was declared with bounds 0 to 6, so these seven rows fill it exactly.
            RowValues(0) = {"241000_VNR", "vnr", "241000", "241000_VNR", "241000_VTO", "241000_VBD", "241000_VPD", "241000_VFB", "", "", "", ""}
            RowValues(1) = {"PNL", "S9Ci5w2", "NetRevenues", "", "", ""}
            RowValues(2) = {""}
            RowValues(3) = {""}
            RowValues(4) = {""}
            RowValues(5) = {"", "", "", ""}
            RowValues(6) = {ColumnName}

        End If

    End Sub


    ''' <summary>
    ''' Runs in two stages. The second list is checked only when every entry of _keyNames exists.
    ''' Each missing name is appended as Separator plus the name, joined by " +". With Separator "X"
    ''' and names a and b missing, the message text is "Xa +Xb".
    ''' </summary>
    Private Function ValidateKeyNames() As Boolean

        Dim Fm As Boolean
        Dim xlX As String = ""
        Dim eu As String() = Nothing

        Dim i, j As Integer

        For i = 0 To _keyNames.Length - 1

            If Not HasDefinedName(_keyNames(i)) Then
                xlX = CStr(xlX & IIf(xlX = "", "", " +") & Separator & _keyNames(i))
            End If

        Next

        If xlX <> "" Then

            AppModule.ShowMessage("" & xlX, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            Fm = False

        Else

            eu = {"_capitalCap", "_capitalFc"}
            xlX = ""

            For j = 0 To eu.Length - 1

                If Not HasDefinedName(eu(j)) Then
                    xlX = CStr(xlX & IIf(xlX = "", "", " +") & Separator & eu(j))
                End If

            Next

            If xlX = "" Then

                Fm = True

            Else

                AppModule.ShowMessage("" & xlX, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
                Fm = False

            End If

        End If

        Return Fm


    End Function

    Friend Sub ClearKeyCells()

        Dim i As Integer

        For i = 0 To _keyNames.Length - 1

            Select Case HasDefinedName(_keyNames(i))

                Case True
                    ' Writes through the default indexer. Names that are not defined are skipped,
                    ' so an absent name raises nothing.
                    Me(_keyNames(i)) = ""

                Case False

            End Select

        Next

    End Sub

#End Region

#Region " Methods Input Custome"

    Friend Sub _OO()

    End Sub

#End Region

End Class
