' Stand-in for NetOffice.ExcelApi's Worksheet/_Worksheet and PageSetup: a sheet of the in-memory
' Excel. It keeps the cells (value, formula, number format), column widths and row heights,
' hidden rows/columns, merged areas, shapes, hyperlinks, sheet-level names, protection and selection.
Imports NetOffice.ExcelApi.Enums

Namespace NetOffice.ExcelApi

    ''' <summary>The content of one cell.</summary>
    Friend Class CellData
        Public Value As Object
        Public Formula As String
        Public ArrayArea As CellArea?
        Public NumberFormat As String
        Public Locked As Boolean = True

        Public Function Clone() As CellData
            Return DirectCast(MemberwiseClone(), CellData)
        End Function
    End Class

    Public Delegate Sub Worksheet_ActivateEventHandler()
    Public Delegate Sub Worksheet_ChangeEventHandler(Target As Range)
    Public Delegate Sub Worksheet_SelectionChangeEventHandler(Target As Range)

    Public Class _Worksheet
        Inherits COMObject

        Public Const StandardWidth As Double = 8.43
        Public Const StandardHeight As Double = 15.0

        Friend ReadOnly Workbook As Workbook
        Friend ReadOnly CellMap As New Dictionary(Of Long, CellData)
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        Friend ReadOnly RowHeights As New Dictionary(Of Integer, Double)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend ReadOnly HiddenColumns As New HashSet(Of Integer)
        Friend ReadOnly Merges As New List(Of CellArea)
        Friend ReadOnly ShapeList As New List(Of Shape)
        Friend ReadOnly HyperlinkList As New List(Of Hyperlink)
        Friend SelectionArea As New List(Of CellArea) From {New CellArea(1, 1, 1, 1)}
        Friend ActiveCellArea As New CellArea(1, 1, 1, 1)
        Friend PrintCount As Integer
        Private _name As String
        Private _protectContents As Boolean
        Private _protectDrawingObjects As Boolean
        Private _userInterfaceOnly As Boolean
        Private _password As String
        Private ReadOnly _pageSetup As PageSetup

        Friend Sub New(wb As Workbook, name As String)
            MyBase.New(wb)
            Workbook = wb
            _name = name
            _pageSetup = New PageSetup(Me)
        End Sub

#Region "Cells of the model"
        Friend Shared Function Key(row As Integer, column As Integer) As Long
            Return CLng(row) * 65536L + column
        End Function

        Friend Function GetCell(row As Integer, column As Integer) As CellData
            Dim cell As CellData = Nothing
            CellMap.TryGetValue(Key(row, column), cell)
            Return cell
        End Function

        Friend Function GetOrAddCell(row As Integer, column As Integer) As CellData
            Dim k As Long = Key(row, column)
            Dim cell As CellData = Nothing
            If Not CellMap.TryGetValue(k, cell) Then
                cell = New CellData()
                CellMap(k) = cell
            End If
            Return cell
        End Function

        Friend Function IsBlank(row As Integer, column As Integer) As Boolean
            Dim cell As CellData = GetCell(row, column)
            Return cell Is Nothing OrElse (cell.Formula Is Nothing AndAlso (cell.Value Is Nothing OrElse (TypeOf cell.Value Is String AndAlso CStr(cell.Value) = "")))
        End Function

        Friend Sub RemoveCellIfEmpty(row As Integer, column As Integer)
            Dim cell As CellData = GetCell(row, column)
            If cell IsNot Nothing AndAlso cell.Value Is Nothing AndAlso cell.Formula Is Nothing AndAlso cell.NumberFormat Is Nothing AndAlso cell.Locked Then
                CellMap.Remove(Key(row, column))
            End If
        End Sub

        Friend Shared Function RowOf(k As Long) As Integer
            Return CInt(k \ 65536L)
        End Function

        Friend Shared Function ColumnOf(k As Long) As Integer
            Return CInt(k Mod 65536L)
        End Function

        ''' <summary>The keys of the stored cells inside an area.</summary>
        Friend Function KeysIn(a As CellArea) As List(Of Long)
            Dim result As New List(Of Long)
            If CLng(a.RowCount) * a.ColumnCount <= CellMap.Count Then
                For r As Integer = a.R1 To a.R2
                    For c As Integer = a.C1 To a.C2
                        Dim k As Long = Key(r, c)
                        If CellMap.ContainsKey(k) Then result.Add(k)
                    Next
                Next
            Else
                For Each k As Long In CellMap.Keys
                    If a.Contains(RowOf(k), ColumnOf(k)) Then result.Add(k)
                Next
                result.Sort()
            End If
            Return result
        End Function

        ''' <summary>The smallest area holding every stored cell (A1 when there is none).</summary>
        Friend Function UsedArea() As CellArea
            If CellMap.Count = 0 Then Return New CellArea(1, 1, 1, 1)
            Dim r1 As Integer = Integer.MaxValue, c1 As Integer = Integer.MaxValue, r2 As Integer = 0, c2 As Integer = 0
            For Each k As Long In CellMap.Keys
                Dim r As Integer = RowOf(k), c As Integer = ColumnOf(k)
                r1 = Math.Min(r1, r) : r2 = Math.Max(r2, r)
                c1 = Math.Min(c1, c) : c2 = Math.Max(c2, c)
            Next
            Return New CellArea(r1, c1, r2, c2)
        End Function

        Friend Function MergeAt(row As Integer, column As Integer) As CellArea?
            For Each m As CellArea In Merges
                If m.Contains(row, column) Then Return m
            Next
            Return Nothing
        End Function

        Friend Sub ClearArea(a As CellArea, contentsOnly As Boolean)
            For Each k As Long In KeysIn(a)
                Dim cell As CellData = CellMap(k)
                cell.Value = Nothing
                cell.Formula = Nothing
                cell.ArrayArea = Nothing
                If Not contentsOnly Then
                    cell.NumberFormat = Nothing
                    cell.Locked = True
                End If
                RemoveCellIfEmpty(RowOf(k), ColumnOf(k))
            Next
            If Not contentsOnly Then Merges.RemoveAll(Function(m) m.Intersects(a))
            Workbook.MarkChanged()
        End Sub

        ''' <summary>Deletes the given rows inside columns c1..c2; the cells below move up.</summary>
        Friend Sub DeleteRowsInColumns(rows As List(Of Integer), c1 As Integer, c2 As Integer)
            Dim sorted As List(Of Integer) = rows.Distinct().OrderByDescending(Function(r) r).ToList()
            For Each deleted As Integer In sorted
                Dim moved As New List(Of KeyValuePair(Of Long, CellData))
                For Each k As Long In CellMap.Keys.ToList()
                    Dim r As Integer = RowOf(k), c As Integer = ColumnOf(k)
                    If c < c1 OrElse c > c2 OrElse r < deleted Then Continue For
                    Dim cell As CellData = CellMap(k)
                    CellMap.Remove(k)
                    If r > deleted Then moved.Add(New KeyValuePair(Of Long, CellData)(Key(r - 1, c), cell))
                Next
                For Each p As KeyValuePair(Of Long, CellData) In moved
                    CellMap(p.Key) = p.Value
                Next
            Next
            Workbook.MarkChanged()
        End Sub

        ''' <summary>Width of a column in points (0 when hidden); widths are kept in characters as in Excel.</summary>
        Friend Function ColumnPoints(column As Integer) As Double
            If HiddenColumns.Contains(column) Then Return 0
            Dim chars As Double = StandardWidth
            ColumnWidths.TryGetValue(column, chars)
            Return CharsToPoints(chars)
        End Function

        Friend Shared Function CharsToPoints(chars As Double) As Double
            If chars <= 0 Then Return 0
            Return Math.Round(chars * 7.0 + 5.0) * 0.75
        End Function

        Friend Function RowPoints(row As Integer) As Double
            If HiddenRows.Contains(row) Then Return 0
            Dim h As Double = StandardHeight
            RowHeights.TryGetValue(row, h)
            Return h
        End Function

        ''' <summary>Distance in points from the sheet's left edge to the left edge of the column.</summary>
        Friend Function LeftOf(column As Integer) As Double
            Dim def As Double = CharsToPoints(StandardWidth)
            Dim total As Double = (column - 1) * def
            For Each c As Integer In ColumnWidths.Keys.Union(HiddenColumns)
                If c < column Then total += ColumnPoints(c) - def
            Next
            Return total
        End Function

        Friend Function TopOf(row As Integer) As Double
            Dim total As Double = (row - 1) * StandardHeight
            For Each r As Integer In RowHeights.Keys.Union(HiddenRows)
                If r < row Then total += RowPoints(r) - StandardHeight
            Next
            Return total
        End Function

        ''' <summary>The row whose band holds the given distance from the top.</summary>
        Friend Function RowAt(top As Double) As Integer
            Dim r As Integer = Math.Max(1, Math.Min(MaxRows, CInt(Math.Floor(top / StandardHeight)) + 1))
            Do While r > 1 AndAlso TopOf(r) > top
                r -= 1
            Loop
            Do While r < MaxRows AndAlso TopOf(r + 1) <= top
                r += 1
            Loop
            Return r
        End Function

        Friend Function ColumnAt(left As Double) As Integer
            Dim c As Integer = Math.Max(1, Math.Min(MaxColumns, CInt(Math.Floor(left / CharsToPoints(StandardWidth))) + 1))
            Do While c > 1 AndAlso LeftOf(c) > left
                c -= 1
            Loop
            Do While c < MaxColumns AndAlso LeftOf(c + 1) <= left
                c += 1
            Loop
            Return c
        End Function

        ''' <summary>
        ''' Protection as Excel applies it: on a protected sheet (unless protected for the user interface
        ''' only) locked cells cannot be changed, and no cell's format (lock, size, merge …) can.
        ''' </summary>
        Friend Sub CheckCanChange(areas As List(Of CellArea), formatChange As Boolean)
            If Not _protectContents OrElse _userInterfaceOnly Then Return
            If formatChange Then Throw Addressing.ExcelError("You cannot use this command on a protected sheet.")
            For Each a As CellArea In areas
                Dim stored As List(Of Long) = KeysIn(a)
                Dim locked As Boolean = stored.Count < CLng(a.RowCount) * a.ColumnCount OrElse stored.Any(Function(k) CellMap(k).Locked)
                If locked Then Throw Addressing.ExcelError("The cell or chart you're trying to change is on a protected sheet.")
            Next
        End Sub

        Friend Function MakeRange(a As CellArea) As Range
            Return New Range(DirectCast(Me, Worksheet), New List(Of CellArea) From {a}, RangeMode.Cells)
        End Function

        Friend ReadOnly Property SelectionRange As Range
            Get
                Return New Range(DirectCast(Me, Worksheet), New List(Of CellArea)(SelectionArea), RangeMode.Cells)
            End Get
        End Property

        Friend ReadOnly Property ActiveCellRange As Range
            Get
                Return MakeRange(ActiveCellArea)
            End Get
        End Property

        Friend Sub OnChange(target As Range)
            Workbook.MarkChanged()
            If Workbook.State.EnableEvents Then DirectCast(Me, Worksheet).RaiseChange(target)
        End Sub

        ''' <summary>The areas a Range argument stands for (an address, a name or a Range of this sheet).</summary>
        Friend Function ResolveArgument(arg As Object) As List(Of CellArea)
            Dim rng As Range = TryCast(arg, Range)
            If rng IsNot Nothing Then
                If Not Object.ReferenceEquals(rng.Worksheet, Me) Then Throw Addressing.ExcelError("Method 'Range' of object '_Worksheet' failed")
                Return New List(Of CellArea)(rng.AreaList)
            End If
            Dim target As Worksheet = Nothing
            Dim areas As List(Of CellArea) = Addressing.Resolve(DirectCast(Me, Worksheet), If(arg Is Nothing, "", CStr(arg)), target)
            If Not Object.ReferenceEquals(target, Me) Then Throw Addressing.ExcelError("Method 'Range' of object '_Worksheet' failed")
            Return areas
        End Function
#End Region

        Public ReadOnly Property Application As Application
            Get
                Return Workbook.Application
            End Get
        End Property

        ''' <summary>The workbook.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return Workbook
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Workbook.SheetList.IndexOf(DirectCast(Me, Worksheet)) + 1
            End Get
        End Property

        ''' <summary>The tab name; a name in use or not allowed fails as in Excel. References to the sheet follow the new name.</summary>
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If String.Equals(value, _name, StringComparison.Ordinal) Then Return
                Workbook.CheckStructure()
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(New Char() {"["c, "]"c, ":"c, "*"c, "?"c, "/"c, "\"c}) >= 0 _
                   OrElse value.StartsWith("'") OrElse value.EndsWith("'") Then
                    Throw Addressing.ExcelError("You typed an invalid name for a sheet or chart.")
                End If
                Dim other As Worksheet = Workbook.FindSheet(value)
                If other IsNot Nothing AndAlso Not Object.ReferenceEquals(other, Me) Then
                    Throw Addressing.ExcelError("That name is already taken. Try a different one.")
                End If
                Dim oldRef As String = QuoteSheet(_name) & "!"
                Dim newRef As String = QuoteSheet(value) & "!"
                _name = value
                For Each n As Name In Workbook.NameList
                    n.RenameSheetReference(oldRef, newRef)
                Next
                For Each ws As Worksheet In Workbook.SheetList
                    For Each cell As CellData In ws.CellMap.Values
                        If cell.Formula IsNot Nothing Then cell.Formula = Strings.Replace(cell.Formula, oldRef, newRef, 1, -1, CompareMethod.Text)
                    Next
                Next
                Workbook.MarkChanged()
            End Set
        End Property

        Public Property Visible As Integer = -1

        ''' <summary>Every cell of the sheet; Cells(row, column) gives one.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return MakeRange(New CellArea(1, 1, MaxRows, MaxColumns))
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(DirectCast(Me, Worksheet), New List(Of CellArea) From {New CellArea(1, 1, MaxRows, MaxColumns)}, RangeMode.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(DirectCast(Me, Worksheet), New List(Of CellArea) From {New CellArea(1, 1, MaxRows, MaxColumns)}, RangeMode.Columns)
            End Get
        End Property

        ''' <summary>An address ("A1", "$A$1:$B$2", "A:A", "Sheet1!A1", several areas), a defined name, or the box spanning cell1 and cell2.</summary>
        Public ReadOnly Property Range(cell1 As Object, Optional cell2 As Object = Nothing) As Range
            Get
                Dim areas As List(Of CellArea) = ResolveArgument(cell1)
                If cell2 IsNot Nothing Then
                    Dim box As CellArea = areas(0)
                    For Each a As CellArea In areas
                        box = box.Union(a)
                    Next
                    For Each a As CellArea In ResolveArgument(cell2)
                        box = box.Union(a)
                    Next
                    areas = New List(Of CellArea) From {box}
                End If
                Return New Range(DirectCast(Me, Worksheet), areas, RangeMode.Cells)
            End Get
        End Property

        ''' <summary>From the first to the last stored cell.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Return MakeRange(UsedArea())
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me, DirectCast(Me, Worksheet))
            End Get
        End Property

        ''' <summary>The sheet-level defined names.</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me, Workbook, DirectCast(Me, Worksheet))
            End Get
        End Property

        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Me, DirectCast(Me, Worksheet))
            End Get
        End Property

        ''' <summary>The ActiveX controls of the sheet (an OLEObjects list), or one of them when index is given.</summary>
        Public Function OLEObjects(Optional index As Object = Nothing) As Object
            Dim list As New OLEObjects(Me, DirectCast(Me, Worksheet))
            If index Is Nothing Then Return list
            Return list.Item(index)
        End Function

        ''' <summary>The pictures of the sheet (a Pictures list), or one of them when index is given.</summary>
        Public Function Pictures(Optional index As Object = Nothing) As Object
            Dim list As New Pictures(Me, DirectCast(Me, Worksheet))
            If index Is Nothing Then Return list
            Return list.Item(index)
        End Function

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return _pageSetup
            End Get
        End Property

        Public ReadOnly Property ProtectContents As Boolean
            Get
                Return _protectContents
            End Get
        End Property

        Public ReadOnly Property ProtectDrawingObjects As Boolean
            Get
                Return _protectDrawingObjects
            End Get
        End Property

        Public Property EnableSelection As XlEnableSelection = XlEnableSelection.xlNoRestrictions

        ''' <summary>
        ''' Only password, drawingObjects, contents and userInterfaceOnly are kept. The scenarios
        ''' argument and every allow… flag are ignored. As a result, CheckCanChange refuses any
        ''' format change on a protected sheet, even where Excel would permit it through
        ''' allowFormattingCells, allowFormattingColumns or allowFormattingRows.
        ''' </summary>
        Public Sub Protect(Optional password As Object = Nothing, Optional drawingObjects As Object = Nothing, Optional contents As Object = Nothing,
                           Optional scenarios As Object = Nothing, Optional userInterfaceOnly As Object = Nothing,
                           Optional allowFormattingCells As Object = Nothing, Optional allowFormattingColumns As Object = Nothing,
                           Optional allowFormattingRows As Object = Nothing, Optional allowInsertingColumns As Object = Nothing,
                           Optional allowInsertingRows As Object = Nothing, Optional allowInsertingHyperlinks As Object = Nothing,
                           Optional allowDeletingColumns As Object = Nothing, Optional allowDeletingRows As Object = Nothing,
                           Optional allowSorting As Object = Nothing, Optional allowFiltering As Object = Nothing,
                           Optional allowUsingPivotTables As Object = Nothing)
            _password = If(password Is Nothing, Nothing, CStr(password))
            _protectDrawingObjects = If(drawingObjects Is Nothing, True, CBool(drawingObjects))
            _protectContents = If(contents Is Nothing, True, CBool(contents))
            _userInterfaceOnly = userInterfaceOnly IsNot Nothing AndAlso CBool(userInterfaceOnly)
        End Sub

        ''' <summary>Removes the protection; a wrong password fails as in Excel.</summary>
        Public Sub Unprotect(Optional password As Object = Nothing)
            If Not String.IsNullOrEmpty(_password) AndAlso Not String.Equals(_password, If(password Is Nothing, "", CStr(password))) Then
                Throw Addressing.ExcelError("The password you supplied is not correct.")
            End If
            _protectContents = False
            _protectDrawingObjects = False
            _userInterfaceOnly = False
            _password = Nothing
        End Sub

        ''' <summary>Makes this the active sheet of its workbook (and the workbook the active one).</summary>
        Public Sub Activate()
            Workbook.Activate()
            If Object.ReferenceEquals(Workbook.ActiveSheetItem, Me) Then Return
            Workbook.ActiveSheetItem = DirectCast(Me, Worksheet)
            If Workbook.State.EnableEvents Then DirectCast(Me, Worksheet).RaiseActivate()
            Workbook.OnSheetActivate(DirectCast(Me, Worksheet))
        End Sub

        ''' <summary>
        ''' The replace argument is ignored, so the sheet is only activated. In Excel,
        ''' Replace:=False adds the sheet to the current sheet selection instead of replacing it.
        ''' </summary>
        Public Sub [Select](Optional replace As Object = Nothing)
            Activate()
        End Sub

        ''' <summary>
        ''' Copies the sheet (cells, sizes, merges, shapes, links, names) before or after the given sheet,
        ''' or into a new workbook; the copy "Name (2)" becomes the active sheet.
        ''' </summary>
        Public Sub Copy(Optional before As Object = Nothing, Optional after As Object = Nothing)
            Dim targetBook As Workbook
            Dim position As Integer
            If TypeOf before Is Worksheet Then DirectCast(before, Worksheet).Workbook.CheckStructure()
            If TypeOf after Is Worksheet Then DirectCast(after, Worksheet).Workbook.CheckStructure()
            If TypeOf before Is Worksheet Then
                targetBook = DirectCast(before, Worksheet).Workbook
                position = targetBook.SheetList.IndexOf(DirectCast(before, Worksheet))
            ElseIf TypeOf after Is Worksheet Then
                targetBook = DirectCast(after, Worksheet).Workbook
                position = targetBook.SheetList.IndexOf(DirectCast(after, Worksheet)) + 1
            Else
                Workbook.State.NewWorkbookCount += 1
                targetBook = New Workbook(Workbook.State, "Book" & Workbook.State.NewWorkbookCount, "")
                Workbook.State.Workbooks.Add(targetBook)
                Dim created As Workbook = targetBook
                Workbook.State.Raise(Sub(a) a.OnNewWorkbook(created))
                position = 0
            End If
            Dim newName As String = _name
            If targetBook.FindSheet(newName) IsNot Nothing Then
                Dim baseName As String = System.Text.RegularExpressions.Regex.Replace(_name, " \([0-9]+\)$", "")
                Dim n As Integer = 2
                Do
                    Dim suffix As String = " (" & n & ")"
                    newName = Strings.Left(baseName, 31 - suffix.Length) & suffix
                    n += 1
                Loop While targetBook.FindSheet(newName) IsNot Nothing
            End If
            Dim copy As New Worksheet(targetBook, newName)
            For Each p As KeyValuePair(Of Long, CellData) In CellMap
                copy.CellMap(p.Key) = p.Value.Clone()
            Next
            For Each p As KeyValuePair(Of Integer, Double) In ColumnWidths
                copy.ColumnWidths(p.Key) = p.Value
            Next
            For Each p As KeyValuePair(Of Integer, Double) In RowHeights
                copy.RowHeights(p.Key) = p.Value
            Next
            copy.HiddenRows.UnionWith(HiddenRows)
            copy.HiddenColumns.UnionWith(HiddenColumns)
            copy.Merges.AddRange(Merges)
            copy._protectContents = _protectContents
            copy._protectDrawingObjects = _protectDrawingObjects
            copy._userInterfaceOnly = _userInterfaceOnly
            copy._password = _password
            copy.EnableSelection = EnableSelection
            copy._pageSetup.CopyFrom(_pageSetup)
            For Each shp As Shape In ShapeList
                copy.ShapeList.Add(shp.CloneTo(copy, shp.Name))
            Next
            For Each link As Hyperlink In HyperlinkList
                If link.AnchorShape Is Nothing Then copy.HyperlinkList.Add(link.CloneTo(copy, Nothing))
            Next
            If position < 0 OrElse position > targetBook.SheetList.Count Then position = targetBook.SheetList.Count
            targetBook.SheetList.Insert(position, copy)
            ' Names: sheet-level names go with the sheet; workbook-level names that point at the sheet
            ' become sheet-level names of the copy (workbook-level ones in a new workbook), as in Excel.
            Dim oldRef As String = QuoteSheet(_name) & "!"
            Dim newRef As String = QuoteSheet(newName) & "!"
            For Each n As Name In Workbook.NameList.ToList()
                If Object.ReferenceEquals(n.Scope, Me) Then
                    targetBook.NameList.Add(New Name(targetBook, copy, n.LocalName, n.ReplacedReference(oldRef, newRef), n.Visible))
                ElseIf n.Scope Is Nothing AndAlso n.RefersToSheet(Me) Then
                    If Object.ReferenceEquals(targetBook, Workbook) Then
                        targetBook.NameList.Add(New Name(targetBook, copy, n.LocalName, n.ReplacedReference(oldRef, newRef), n.Visible))
                    ElseIf targetBook.LookupName(n.LocalName, Nothing) Is Nothing Then
                        targetBook.NameList.Add(New Name(targetBook, Nothing, n.LocalName, n.ReplacedReference(oldRef, newRef), n.Visible))
                    End If
                End If
            Next
            If targetBook.ActiveSheetItem Is Nothing Then targetBook.ActiveSheetItem = copy
            targetBook.MarkChanged()
            copy.Activate()
        End Sub

        ''' <summary>Removes the sheet; names on it go too, as in Excel.</summary>
        Public Sub Delete()
            Dim me1 As Worksheet = DirectCast(Me, Worksheet)
            Dim i As Integer = Workbook.SheetList.IndexOf(me1)
            If i < 0 Then Return
            Workbook.CheckStructure()
            ' Only the total sheet count is checked here, hidden sheets included. Excel refuses
            ' the delete whenever this is the last visible sheet, even if hidden sheets remain.
            If Workbook.SheetList.Count = 1 Then Throw Addressing.ExcelError("A workbook must contain at least one visible worksheet.")
            Workbook.SheetList.RemoveAt(i)
            Workbook.NameList.RemoveAll(Function(n) Object.ReferenceEquals(n.Scope, me1))
            If Object.ReferenceEquals(Workbook.ActiveSheetItem, me1) Then
                Workbook.SheetList(Math.Min(i, Workbook.SheetList.Count - 1)).Activate()
            End If
            Workbook.MarkChanged()
        End Sub

        ''' <summary>Raises BeforePrint; there is no printer, so the count of print jobs is all that changes.</summary>
        Public Function PrintOut(Optional from As Object = Nothing, Optional [to] As Object = Nothing, Optional copies As Object = Nothing,
                                 Optional preview As Object = Nothing, Optional activePrinter As Object = Nothing,
                                 Optional printToFile As Object = Nothing, Optional collate As Object = Nothing,
                                 Optional prToFileName As Object = Nothing, Optional ignorePrintAreas As Object = Nothing) As Object
            ' The from, to, copies, preview and collate arguments are ignored, and PrintCount
            ' rises by one per call whatever copies says.
            If Workbook.OnBeforePrint() Then Return Nothing
            PrintCount += 1
            ' A PDF is written whenever prToFileName is given, and printToFile is ignored. In
            ' Excel, prToFileName names the printer-output file and is used only when printToFile
            ' is True.
            If prToFileName IsNot Nothing Then OutputFiles.WritePdf(DirectCast(Me, Worksheet), CStr(prToFileName), True)
            Return Nothing
        End Function

        ''' <summary>Writes the print area (or used range) as a PDF (XPS gets the same text file).</summary>
        Public Sub ExportAsFixedFormat(type As XlFixedFormatType, Optional filename As Object = Nothing, Optional quality As Object = Nothing,
                                       Optional includeDocProperties As Object = Nothing, Optional ignorePrintAreas As Object = Nothing,
                                       Optional from As Object = Nothing, Optional [to] As Object = Nothing,
                                       Optional openAfterPublish As Object = Nothing, Optional fixedFormatExtClassPtr As Object = Nothing)
            ' Only type, filename and ignorePrintAreas are used. Quality, document properties, the
            ' from/to page range and openAfterPublish are ignored, unlike Excel, which honours
            ' them.
            Dim target As String = If(filename Is Nothing, System.IO.Path.ChangeExtension(Workbook.FullName, ".pdf"), CStr(filename))
            If System.IO.Path.GetExtension(target) = "" Then target &= If(type = XlFixedFormatType.xlTypeXPS, ".xps", ".pdf")
            OutputFiles.WritePdf(DirectCast(Me, Worksheet), target, ignorePrintAreas IsNot Nothing AndAlso CBool(ignorePrintAreas))
        End Sub

        ''' <summary>Saves the workbook under the new name.</summary>
        Public Sub SaveAs(filename As String, Optional fileFormat As Object = Nothing, Optional password As Object = Nothing,
                          Optional writeResPassword As Object = Nothing, Optional readOnlyRecommended As Object = Nothing,
                          Optional createBackup As Object = Nothing, Optional addToMru As Object = Nothing,
                          Optional textCodepage As Object = Nothing, Optional textVisualLayout As Object = Nothing,
                          Optional local As Object = Nothing)
            ' This always saves the whole workbook. In Excel, a worksheet's SaveAs to a
            ' single-sheet text format such as xlCSV writes only that sheet. Password and the
            ' other file settings are dropped before Workbook.SaveAs is called.
            Workbook.SaveAs(filename, fileFormat)
        End Sub
    End Class

    ''' <summary>A worksheet with its events.</summary>
    Public Class Worksheet
        Inherits _Worksheet

        Friend Sub New(wb As Workbook, name As String)
            MyBase.New(wb, name)
        End Sub

        ''' <summary>The sheet becomes the active sheet.</summary>
        Public Event ActivateEvent As Worksheet_ActivateEventHandler
        ''' <summary>Cells were changed through Value, Formula, Clear …</summary>
        Public Event ChangeEvent As Worksheet_ChangeEventHandler
        ''' <summary>Range.Select/Activate changed the selection.</summary>
        Public Event SelectionChangeEvent As Worksheet_SelectionChangeEventHandler

        Friend Sub RaiseActivate()
            RaiseEvent ActivateEvent()
        End Sub

        Friend Sub RaiseChange(target As Range)
            RaiseEvent ChangeEvent(target)
        End Sub

        Friend Sub RaiseSelectionChange(target As Range)
            If Workbook.State.EnableEvents Then RaiseEvent SelectionChangeEvent(target)
        End Sub
    End Class

    ''' <summary>Page settings of a sheet (margins in points, Excel's defaults), the print area.</summary>
    Public Class PageSetup
        Inherits COMObject

        Friend Sub New(parentObject As ICOMObject)
            MyBase.New(parentObject)
        End Sub

        Public Property TopMargin As Double = 54
        Public Property BottomMargin As Double = 54
        Public Property LeftMargin As Double = 50.4
        Public Property RightMargin As Double = 50.4
        Public Property HeaderMargin As Double = 21.6
        Public Property FooterMargin As Double = 21.6
        Public Property PrintArea As String = ""
        Public Property PrintTitleRows As String = ""
        Public Property Orientation As Integer = 1
        Public Property Zoom As Object = 100
        Public Property FitToPagesWide As Object = 1
        Public Property FitToPagesTall As Object = 1
        Public Property CenterHorizontally As Boolean
        Public Property PaperSize As Integer = 9

        Friend Sub CopyFrom(other As PageSetup)
            TopMargin = other.TopMargin : BottomMargin = other.BottomMargin
            LeftMargin = other.LeftMargin : RightMargin = other.RightMargin
            HeaderMargin = other.HeaderMargin : FooterMargin = other.FooterMargin
            PrintArea = other.PrintArea : PrintTitleRows = other.PrintTitleRows
            Orientation = other.Orientation : Zoom = other.Zoom
            FitToPagesWide = other.FitToPagesWide : FitToPagesTall = other.FitToPagesTall
            CenterHorizontally = other.CenterHorizontally : PaperSize = other.PaperSize
        End Sub
    End Class

End Namespace
