' Stand-in for NetOffice.ExcelApi's Range: one or more rectangles of cells of an in-memory
' worksheet. Values and formulas are read and written in the sheet's cells (formulas are stored,
' not evaluated); addresses, sizes and positions come from the sheet's rows and columns.
Imports System.Globalization
Imports NetOffice.ExcelApi.Enums

Namespace NetOffice.ExcelApi

    ''' <summary>What a Range counts and enumerates: cells, rows (Range.Rows) or columns (Range.Columns).</summary>
    Friend Enum RangeMode
        Cells
        Rows
        Columns
    End Enum

    Public Class Range
        Inherits COMObject
        Implements IEnumerable(Of Range)

        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _areas As List(Of CellArea)
        Private ReadOnly _mode As RangeMode

        Friend Sub New(sheet As Worksheet, areas As List(Of CellArea), mode As RangeMode)
            MyBase.New(sheet)
            _sheet = sheet
            _areas = areas
            _mode = mode
        End Sub

        Friend ReadOnly Property AreaList As List(Of CellArea)
            Get
                Return _areas
            End Get
        End Property

        Private ReadOnly Property First As CellArea
            Get
                Return _areas(0)
            End Get
        End Property

        Private Function Cell(row As Integer, column As Integer) As Range
            Return _sheet.MakeRange(New CellArea(row, column, row, column))
        End Function

        Private Function WithAreas(areas As List(Of CellArea)) As Range
            Return New Range(_sheet, areas, RangeMode.Cells)
        End Function

        ''' <summary>Same sheet and same cells.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As Range = TryCast(obj, Range)
            If other Is Nothing Then Return False
            Return Object.ReferenceEquals(_sheet, other._sheet) AndAlso _areas.SequenceEqual(other._areas)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _sheet.GetHashCode() Xor First.GetHashCode()
        End Function

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _sheet.Application
            End Get
        End Property

#Region "Shape of the range"
        Public ReadOnly Property Row As Integer
            Get
                Return First.R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return First.C1
            End Get
        End Property

        ''' <summary>Cells, or rows/columns for a Rows/Columns range (overflows for a whole sheet, as in Excel).</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return CInt(CountLarge)
            End Get
        End Property

        Public ReadOnly Property CountLarge As Long
            Get
                Dim total As Long = 0
                For Each a As CellArea In _areas
                    Select Case _mode
                        Case RangeMode.Rows : total += a.RowCount
                        Case RangeMode.Columns : total += a.ColumnCount
                        Case Else : total += CLng(a.RowCount) * a.ColumnCount
                    End Select
                Next
                Return total
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(_sheet, _areas, RangeMode.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(_sheet, _areas, RangeMode.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_sheet, _areas, RangeMode.Columns)
            End Get
        End Property

        ''' <summary>
        ''' Item(row, column) is a cell counted from the top-left cell (1-based, may lie outside);
        ''' Item(n) is the n-th cell (rows first), or the n-th row/column of a Rows/Columns range.
        ''' </summary>
        Default Public ReadOnly Property Item(rowIndex As Object, Optional columnIndex As Object = Nothing) As Range
            Get
                Dim a As CellArea = First
                If columnIndex Is Nothing Then
                    Dim n As Integer = CInt(rowIndex)
                    Select Case _mode
                        Case RangeMode.Rows
                            Return WithAreas(New List(Of CellArea) From {New CellArea(a.R1 + n - 1, a.C1, a.R1 + n - 1, a.C2)})
                        Case RangeMode.Columns
                            Return WithAreas(New List(Of CellArea) From {New CellArea(a.R1, a.C1 + n - 1, a.R2, a.C1 + n - 1)})
                        Case Else
                            Dim width As Integer = a.ColumnCount
                            Return CheckedCell(a.R1 + (n - 1) \ width, a.C1 + (n - 1) Mod width)
                    End Select
                End If
                Dim col As Integer
                If TypeOf columnIndex Is String Then col = ColumnNumber(CStr(columnIndex)) Else col = CInt(columnIndex)
                Return CheckedCell(a.R1 + CInt(rowIndex) - 1, a.C1 + col - 1)
            End Get
        End Property

        Private Function CheckedCell(row As Integer, column As Integer) As Range
            If row < 1 OrElse row > MaxRows OrElse column < 1 OrElse column > MaxColumns Then Throw Addressing.ExcelError("Application-defined or object-defined error")
            Return Cell(row, column)
        End Function

        ''' <summary>$A$1-style address (areas joined with commas); R1C1 style and the [Book]Sheet! prefix on request.</summary>
        Public ReadOnly Property Address(Optional rowAbsolute As Object = Nothing, Optional columnAbsolute As Object = Nothing,
                                         Optional referenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1,
                                         Optional external As Object = Nothing, Optional relativeTo As Object = Nothing) As String
            Get
                Dim rowAbs As Boolean = rowAbsolute Is Nothing OrElse CBool(rowAbsolute)
                Dim colAbs As Boolean = columnAbsolute Is Nothing OrElse CBool(columnAbsolute)
                Dim baseRow As Integer = 1, baseCol As Integer = 1
                Dim rel As Range = TryCast(relativeTo, Range)
                If rel IsNot Nothing Then
                    baseRow = rel.Row
                    baseCol = rel.Column
                End If
                Dim parts As New List(Of String)
                For Each a As CellArea In _areas
                    If referenceStyle = XlReferenceStyle.xlR1C1 Then
                        parts.Add(AreaAddressR1C1(a, rowAbs, colAbs, baseRow, baseCol))
                    Else
                        parts.Add(AreaAddress(a, rowAbs, colAbs))
                    End If
                Next
                Dim text As String = String.Join(",", parts)
                If external IsNot Nothing AndAlso CBool(external) Then
                    Dim prefix As String = "[" & _sheet.Workbook.Name & "]" & _sheet.Name
                    If QuoteSheet(_sheet.Name).StartsWith("'") OrElse _sheet.Workbook.Name.Contains(" ") Then
                        prefix = "'" & prefix.Replace("'", "''") & "'"
                    End If
                    text = prefix & "!" & text
                End If
                Return text
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return WithAreas(_areas.Select(Function(a) New CellArea(a.R1, 1, a.R2, MaxColumns)).ToList())
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return WithAreas(_areas.Select(Function(a) New CellArea(1, a.C1, MaxRows, a.C2)).ToList())
            End Get
        End Property

        Public Function Offset(Optional rowOffset As Object = Nothing, Optional columnOffset As Object = Nothing) As Range
            Dim dr As Integer = If(rowOffset Is Nothing, 0, CInt(rowOffset))
            Dim dc As Integer = If(columnOffset Is Nothing, 0, CInt(columnOffset))
            Dim moved As New List(Of CellArea)
            For Each a As CellArea In _areas
                If a.R1 + dr < 1 OrElse a.R2 + dr > MaxRows OrElse a.C1 + dc < 1 OrElse a.C2 + dc > MaxColumns Then
                    Throw Addressing.ExcelError("Application-defined or object-defined error")
                End If
                moved.Add(New CellArea(a.R1 + dr, a.C1 + dc, a.R2 + dr, a.C2 + dc))
            Next
            Return WithAreas(moved)
        End Function

        Public Function Resize(Optional rowSize As Object = Nothing, Optional columnSize As Object = Nothing) As Range
            Dim a As CellArea = First
            Dim rows As Integer = If(rowSize Is Nothing, a.RowCount, CInt(rowSize))
            Dim cols As Integer = If(columnSize Is Nothing, a.ColumnCount, CInt(columnSize))
            If rows < 1 OrElse cols < 1 OrElse a.R1 + rows - 1 > MaxRows OrElse a.C1 + cols - 1 > MaxColumns Then
                Throw Addressing.ExcelError("Application-defined or object-defined error")
            End If
            Return WithAreas(New List(Of CellArea) From {New CellArea(a.R1, a.C1, a.R1 + rows - 1, a.C1 + cols - 1)})
        End Function

        ''' <summary>The block of filled cells around the first cell, bounded by empty rows and columns.</summary>
        Public ReadOnly Property CurrentRegion As Range
            Get
                Dim a As CellArea = First
                Dim r1 As Integer = a.R1, c1 As Integer = a.C1, r2 As Integer = a.R1, c2 As Integer = a.C1
                Dim grown As Boolean = True
                Do While grown
                    grown = False
                    Dim cl As Integer = Math.Max(1, c1 - 1), cr As Integer = Math.Min(MaxColumns, c2 + 1)
                    If r1 > 1 AndAlso Not RowBlank(r1 - 1, cl, cr) Then r1 -= 1 : grown = True
                    If r2 < MaxRows AndAlso Not RowBlank(r2 + 1, cl, cr) Then r2 += 1 : grown = True
                    Dim rt As Integer = Math.Max(1, r1 - 1), rb As Integer = Math.Min(MaxRows, r2 + 1)
                    If c1 > 1 AndAlso Not ColumnBlank(c1 - 1, rt, rb) Then c1 -= 1 : grown = True
                    If c2 < MaxColumns AndAlso Not ColumnBlank(c2 + 1, rt, rb) Then c2 += 1 : grown = True
                Loop
                Return WithAreas(New List(Of CellArea) From {New CellArea(r1, c1, r2, c2)})
            End Get
        End Property

        Private Function RowBlank(row As Integer, c1 As Integer, c2 As Integer) As Boolean
            For c As Integer = c1 To c2
                If Not _sheet.IsBlank(row, c) Then Return False
            Next
            Return True
        End Function

        Private Function ColumnBlank(column As Integer, r1 As Integer, r2 As Integer) As Boolean
            For r As Integer = r1 To r2
                If Not _sheet.IsBlank(r, column) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Each cell (rows first), or each row/column of a Rows/Columns range.</summary>
        Public Function GetEnumerator() As IEnumerator(Of Range) Implements IEnumerable(Of Range).GetEnumerator
            Return Items().GetEnumerator()
        End Function

        Private Iterator Function Items() As IEnumerable(Of Range)
            For Each a As CellArea In _areas.ToList()
                Select Case _mode
                    Case RangeMode.Rows
                        For r As Integer = a.R1 To a.R2
                            Yield WithAreas(New List(Of CellArea) From {New CellArea(r, a.C1, r, a.C2)})
                        Next
                    Case RangeMode.Columns
                        For c As Integer = a.C1 To a.C2
                            Yield WithAreas(New List(Of CellArea) From {New CellArea(a.R1, c, a.R2, c)})
                        Next
                    Case Else
                        For r As Integer = a.R1 To a.R2
                            For c As Integer = a.C1 To a.C2
                                Yield Cell(r, c)
                            Next
                        Next
                End Select
            Next
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Private Iterator Function CellPositions() As IEnumerable(Of Integer())
            For Each a As CellArea In _areas.ToList()
                For r As Integer = a.R1 To a.R2
                    For c As Integer = a.C1 To a.C2
                        Yield New Integer() {r, c}
                    Next
                Next
            Next
        End Function
#End Region

#Region "Values and formulas"
        ''' <summary>The value of the first cell, or a 1-based 2-D array for several cells.</summary>
        Public Property Value(Optional rangeValueDataType As Object = Nothing) As Object
            Get
                ' rangeValueDataType is ignored, so the XML forms that Excel returns for other
                ' data types are never produced. A formula cell reads as empty, because formulas
                ' are stored but never calculated, whereas Excel returns the calculated result.
                Return ReadCells(Function(cd) If(cd Is Nothing, Nothing, cd.Value))
            End Get
            Set(v As Object)
                WriteCells(v, AddressOf StoreValue)
            End Set
        End Property

        ''' <summary>As Value, but dates as serial numbers.</summary>
        Public Property Value2 As Object
            Get
                Return ReadCells(Function(cd)
                                     If cd Is Nothing Then Return Nothing
                                     If TypeOf cd.Value Is Date Then Return DirectCast(cd.Value, Date).ToOADate()
                                     Return cd.Value
                                 End Function)
            End Get
            Set(v As Object)
                WriteCells(v, AddressOf StoreValue)
            End Set
        End Property

        ''' <summary>The formula of the first cell (its constant as text when it has none), or an array for several cells.</summary>
        Public Property Formula As Object
            Get
                Return ReadCells(AddressOf FormulaText)
            End Get
            Set(v As Object)
                WriteCells(v, AddressOf StoreFormula)
            End Set
        End Property

        Public Property FormulaLocal As Object
            Get
                ' This is the same as Formula here, whereas Excel's FormulaLocal uses the user's
                ' language for function names and list separators.
                Return Formula
            End Get
            Set(v As Object)
                Formula = v
            End Set
        End Property

        ''' <summary>The array formula over the first area (all its cells share it).</summary>
        Public Property FormulaArray As Object
            Get
                Dim cd As CellData = _sheet.GetCell(First.R1, First.C1)
                Return FormulaText(cd)
            End Get
            Set(v As Object)
                Dim text As String = If(v Is Nothing, "", CStr(v))
                _sheet.CheckCanChange(_areas, False)
                Dim a As CellArea = First
                For Each k As Long In _sheet.KeysIn(a)
                    Dim old As CellData = _sheet.CellMap(k)
                    If old.ArrayArea.HasValue Then ClearArray(old.ArrayArea.Value)
                Next
                For r As Integer = a.R1 To a.R2
                    For c As Integer = a.C1 To a.C2
                        StoreFormula(r, c, text)
                        If text.StartsWith("=") Then _sheet.GetOrAddCell(r, c).ArrayArea = a
                    Next
                Next
                _sheet.OnChange(Me)
            End Set
        End Property

        Private Sub ClearArray(a As CellArea)
            For Each k As Long In _sheet.KeysIn(a)
                Dim cd As CellData = _sheet.CellMap(k)
                cd.ArrayArea = Nothing
                cd.Formula = Nothing
                cd.Value = Nothing
            Next
        End Sub

        ''' <summary>True/False, or Nothing when some cells have a formula and some not.</summary>
        Public ReadOnly Property HasFormula As Object
            Get
                Dim anyWith As Boolean = False, anyWithout As Boolean = False
                For Each p As Integer() In CellPositions()
                    Dim cd As CellData = _sheet.GetCell(p(0), p(1))
                    If cd IsNot Nothing AndAlso cd.Formula IsNot Nothing Then anyWith = True Else anyWithout = True
                    If anyWith AndAlso anyWithout Then Return Nothing
                Next
                Return anyWith
            End Get
        End Property

        Public ReadOnly Property HasArray As Object
            Get
                Dim cd As CellData = _sheet.GetCell(First.R1, First.C1)
                Return cd IsNot Nothing AndAlso cd.ArrayArea.HasValue
            End Get
        End Property

        ''' <summary>The value of the first cell as shown, using its number format.</summary>
        Public ReadOnly Property Text As Object
            Get
                ' This is always the first cell's text. Excel gives Null for several cells unless
                ' they all show the same text, and shows number signs when a number does not fit
                ' the column.
                Return DisplayText(_sheet.GetCell(First.R1, First.C1))
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                ' Only the first cell's format is read, whereas Excel gives Null when the cells'
                ' formats differ.
                Dim cd As CellData = _sheet.GetCell(First.R1, First.C1)
                If cd Is Nothing OrElse cd.NumberFormat Is Nothing Then Return "General"
                Return cd.NumberFormat
            End Get
            Set(v As Object)
                _sheet.CheckCanChange(_areas, True)
                For Each p As Integer() In CellPositions()
                    _sheet.GetOrAddCell(p(0), p(1)).NumberFormat = CStr(v)
                Next
                _sheet.Workbook.MarkChanged()
            End Set
        End Property

        ''' <summary>Cell protection flag (True by default): True/False, or Nothing when mixed.</summary>
        Public Property Locked As Object
            Get
                Dim anyLocked As Boolean = False, anyOpen As Boolean = False
                For Each a As CellArea In _areas
                    Dim stored As List(Of Long) = _sheet.KeysIn(a)
                    If stored.Count < CLng(a.RowCount) * a.ColumnCount Then anyLocked = True
                    For Each k As Long In stored
                        If _sheet.CellMap(k).Locked Then anyLocked = True Else anyOpen = True
                    Next
                Next
                If anyLocked AndAlso anyOpen Then Return Nothing
                Return Not anyOpen
            End Get
            Set(v As Object)
                Dim isLocked As Boolean = CBool(v)
                _sheet.CheckCanChange(_areas, True)
                For Each p As Integer() In CellPositions()
                    _sheet.GetOrAddCell(p(0), p(1)).Locked = isLocked
                    _sheet.RemoveCellIfEmpty(p(0), p(1))
                Next
                _sheet.Workbook.MarkChanged()
            End Set
        End Property

        Friend Shared Function DisplayText(cd As CellData) As String
            If cd Is Nothing OrElse cd.Value Is Nothing Then Return ""
            Dim fmt As String = If(cd.NumberFormat, "General")
            Dim v As Object = cd.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If fmt = "General" OrElse fmt = "@" Then
                If TypeOf v Is Date Then Return DirectCast(v, Date).ToShortDateString()
                ' The General format always shows fixed notation with at most ten decimals.
                ' Excel's General format switches to scientific notation for very large or very
                ' small numbers.
                If TypeOf v Is Double Then Return DirectCast(v, Double).ToString("0.##########", CultureInfo.CurrentCulture)
                Return CStr(v)
            End If
            Try
                Return Microsoft.VisualBasic.Format(v, fmt)
            Catch ex As Exception
                Return CStr(v)
            End Try
        End Function

        Private Function FormulaText(cd As CellData) As Object
            If cd Is Nothing Then Return ""
            If cd.Formula IsNot Nothing Then Return cd.Formula
            If cd.Value Is Nothing Then Return ""
            If TypeOf cd.Value Is Double Then Return DirectCast(cd.Value, Double).ToString(CultureInfo.InvariantCulture)
            If TypeOf cd.Value Is Date Then Return DirectCast(cd.Value, Date).ToString(CultureInfo.InvariantCulture)
            If TypeOf cd.Value Is Boolean Then Return If(CBool(cd.Value), "TRUE", "FALSE")
            Return CStr(cd.Value)
        End Function

        Private Function ReadCells(read As Func(Of CellData, Object)) As Object
            Dim a As CellArea = First
            If a.R1 = a.R2 AndAlso a.C1 = a.C2 Then Return read(_sheet.GetCell(a.R1, a.C1))
            Dim result As Object(,) = CType(Array.CreateInstance(GetType(Object), New Integer() {a.RowCount, a.ColumnCount}, New Integer() {1, 1}), Object(,))
            For Each k As Long In _sheet.KeysIn(a)
                result(_Worksheet.RowOf(k) - a.R1 + 1, _Worksheet.ColumnOf(k) - a.C1 + 1) = read(_sheet.CellMap(k))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Writes a scalar into every cell, or an array over the first area as Excel does (a single row
        ''' or column is repeated, cells beyond a larger array get #N/A).
        ''' </summary>
        Private Sub WriteCells(v As Object, store As Action(Of Integer, Integer, Object))
            _sheet.CheckCanChange(_areas, False)
            Dim arr As Array = TryCast(v, Array)
            If arr Is Nothing Then
                For Each p As Integer() In CellPositions()
                    store(p(0), p(1), v)
                Next
            Else
                Dim a As CellArea = First
                Dim rows As Integer, cols As Integer
                If arr.Rank = 1 Then
                    rows = 1 : cols = arr.Length
                Else
                    rows = arr.GetLength(0) : cols = arr.GetLength(1)
                End If
                For r As Integer = 0 To a.RowCount - 1
                    For c As Integer = 0 To a.ColumnCount - 1
                        Dim ar As Integer = If(rows = 1, 0, r), ac As Integer = If(cols = 1, 0, c)
                        Dim item As Object
                        If ar >= rows OrElse ac >= cols Then
                            item = "#N/A"
                        ElseIf arr.Rank = 1 Then
                            item = arr.GetValue(arr.GetLowerBound(0) + ac)
                        Else
                            item = arr.GetValue(arr.GetLowerBound(0) + ar, arr.GetLowerBound(1) + ac)
                        End If
                        store(a.R1 + r, a.C1 + c, item)
                    Next
                Next
            End If
            _sheet.OnChange(Me)
        End Sub

        Private Sub StoreValue(row As Integer, column As Integer, v As Object)
            If TypeOf v Is String AndAlso CStr(v).StartsWith("=") AndAlso CStr(v).Length > 1 Then
                StoreFormula(row, column, v)
                Return
            End If
            Dim cd As CellData = _sheet.GetOrAddCell(row, column)
            If cd.ArrayArea.HasValue Then ClearArray(cd.ArrayArea.Value)
            cd.Formula = Nothing
            cd.Value = Normalize(v)
            _sheet.RemoveCellIfEmpty(row, column)
        End Sub

        Private Sub StoreFormula(row As Integer, column As Integer, v As Object)
            Dim cd As CellData = _sheet.GetOrAddCell(row, column)
            cd.ArrayArea = Nothing
            If TypeOf v Is String AndAlso CStr(v).StartsWith("=") AndAlso CStr(v).Length > 1 Then
                cd.Formula = CStr(v)
                cd.Value = Nothing
            ElseIf TypeOf v Is String Then
                cd.Formula = Nothing
                cd.Value = ParseConstant(CStr(v))
            Else
                cd.Formula = Nothing
                cd.Value = Normalize(v)
            End If
            _sheet.RemoveCellIfEmpty(row, column)
        End Sub

        ''' <summary>Numbers are kept as Double, empty as Nothing, as in Excel.</summary>
        Private Shared Function Normalize(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            If TypeOf v Is String Then
                If CStr(v) = "" Then Return Nothing
                ' A string is stored as text even when it looks like a number, unlike Excel, which
                ' reads a string assigned to Value as if it were typed, so "12" becomes the number
                ' 12.
                Return v
            End If
            If TypeOf v Is Boolean OrElse TypeOf v Is Date Then Return v
            If TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse
               TypeOf v Is Single OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
            End If
            Return v.ToString()
        End Function

        ''' <summary>Typed text as Excel reads it: numbers, TRUE/FALSE, else the text.</summary>
        Private Shared Function ParseConstant(text As String) As Object
            If text = "" Then Return Nothing
            Dim d As Double
            ' Only invariant-culture numbers and TRUE/FALSE are recognised here. Excel also turns
            ' typed dates, times, percentages and currency amounts into numbers.
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            If String.Equals(text, "TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            If String.Equals(text, "FALSE", StringComparison.OrdinalIgnoreCase) Then Return False
            If text.StartsWith("'") Then Return text.Substring(1)
            Return text
        End Function

        Public Function Clear() As Object
            _sheet.CheckCanChange(_areas, True)
            For Each a As CellArea In _areas
                _sheet.ClearArea(a, False)
            Next
            _sheet.OnChange(Me)
            Return Nothing
        End Function

        Public Function ClearContents() As Object
            _sheet.CheckCanChange(_areas, False)
            For Each a As CellArea In _areas
                _sheet.ClearArea(a, True)
            Next
            _sheet.OnChange(Me)
            Return Nothing
        End Function

        ''' <summary>The cells with formulas, with constants, the blank ones or the last used cell; none found fails as in Excel.</summary>
        Public Function SpecialCells(type As XlCellType, Optional value As Object = Nothing) As Range
            Dim used As CellArea = _sheet.UsedArea()
            Dim found As New List(Of CellArea)
            If type = XlCellType.xlCellTypeLastCell Then
                found.Add(New CellArea(used.R2, used.C2, used.R2, used.C2))
            Else
                For Each a As CellArea In _areas
                    If Not a.Intersects(used) Then Continue For
                    Dim part As New CellArea(Math.Max(a.R1, used.R1), Math.Max(a.C1, used.C1), Math.Min(a.R2, used.R2), Math.Min(a.C2, used.C2))
                    For r As Integer = part.R1 To part.R2
                        For c As Integer = part.C1 To part.C2
                            Dim cd As CellData = _sheet.GetCell(r, c)
                            Dim hit As Boolean
                            ' The value argument is ignored, and only formulas, constants, blanks
                            ' and the last cell are handled, so any other type finds nothing and
                            ' fails. Excel filters formulas and constants by value type and
                            ' supports further cell types.
                            Select Case type
                                Case XlCellType.xlCellTypeFormulas : hit = cd IsNot Nothing AndAlso cd.Formula IsNot Nothing
                                Case XlCellType.xlCellTypeConstants : hit = cd IsNot Nothing AndAlso cd.Formula Is Nothing AndAlso cd.Value IsNot Nothing
                                Case XlCellType.xlCellTypeBlanks : hit = _sheet.IsBlank(r, c)
                            End Select
                            If hit Then found.Add(New CellArea(r, c, r, c))
                        Next
                    Next
                Next
            End If
            If found.Count = 0 Then Throw Addressing.ExcelError("No cells were found.")
            Return WithAreas(found)
        End Function

        ''' <summary>Replaces text in the formulas and constants of the cells (whole-cell match when lookAt is xlWhole).</summary>
        Public Function Replace(what As Object, replacement As Object, Optional lookAt As Object = Nothing, Optional searchOrder As Object = Nothing,
                                Optional matchCase As Object = Nothing, Optional matchByte As Object = Nothing,
                                Optional searchFormat As Object = Nothing, Optional replaceFormat As Object = Nothing) As Boolean
            Dim find As String = If(what Is Nothing, "", CStr(what))
            If find = "" Then Return True
            Dim repl As String = If(replacement Is Nothing, "", CStr(replacement))
            ' searchOrder, matchByte, searchFormat and replaceFormat are ignored. An omitted
            ' lookAt means a partial match, whereas Excel reuses the setting kept from the
            ' previous search.
            Dim whole As Boolean = lookAt IsNot Nothing AndAlso CInt(lookAt) = 1
            Dim compare As CompareMethod = If(matchCase IsNot Nothing AndAlso CBool(matchCase), CompareMethod.Binary, CompareMethod.Text)
            _sheet.CheckCanChange(_areas, False)
            Dim changed As Boolean = False
            For Each a As CellArea In _areas
                For Each k As Long In _sheet.KeysIn(a)
                    Dim cd As CellData = _sheet.CellMap(k)
                    If cd.Value Is Nothing AndAlso cd.Formula Is Nothing Then Continue For
                    Dim text As String = CStr(FormulaText(cd))
                    Dim result As String
                    If whole Then
                        If StrComp(text, find, compare) <> 0 Then Continue For
                        result = repl
                    Else
                        If InStr(1, text, find, compare) = 0 Then Continue For
                        result = Strings.Replace(text, find, repl, 1, -1, compare)
                    End If
                    StoreFormula(_Worksheet.RowOf(k), _Worksheet.ColumnOf(k), result)
                    changed = True
                Next
            Next
            If changed Then _sheet.OnChange(Me)
            Return True
        End Function

        ''' <summary>Deletes the SUBTOTAL rows of the current region (the rows below move up).</summary>
        Public Function RemoveSubtotal() As Object
            Dim region As CellArea = CurrentRegion.First
            Dim subtotalRows As New List(Of Integer)
            For Each k As Long In _sheet.KeysIn(region)
                Dim cd As CellData = _sheet.CellMap(k)
                If cd.Formula IsNot Nothing AndAlso cd.Formula.StartsWith("=SUBTOTAL(", StringComparison.OrdinalIgnoreCase) Then subtotalRows.Add(_Worksheet.RowOf(k))
            Next
            If subtotalRows.Count > 0 Then
                _sheet.CheckCanChange(New List(Of CellArea) From {region}, True)
                _sheet.DeleteRowsInColumns(subtotalRows, region.C1, region.C2)
                _sheet.OnChange(Me)
            End If
            Return Nothing
        End Function
#End Region

#Region "Merging, sizes and position"
        ''' <summary>The merged area holding the first cell, or that cell.</summary>
        Public ReadOnly Property MergeArea As Range
            Get
                Dim m As CellArea? = _sheet.MergeAt(First.R1, First.C1)
                If m.HasValue Then Return WithAreas(New List(Of CellArea) From {m.Value})
                Return Cell(First.R1, First.C1)
            End Get
        End Property

        ''' <summary>True when all cells are merged, False when none is, Nothing when mixed.</summary>
        Public Property MergeCells As Object
            Get
                Dim anyIn As Boolean = False, anyOut As Boolean = False
                For Each a As CellArea In _areas
                    Dim covered As Long = 0
                    For Each m As CellArea In _sheet.Merges
                        If m.Intersects(a) Then
                            anyIn = True
                            covered += CLng(Math.Min(a.R2, m.R2) - Math.Max(a.R1, m.R1) + 1) * (Math.Min(a.C2, m.C2) - Math.Max(a.C1, m.C1) + 1)
                        End If
                    Next
                    If covered < CLng(a.RowCount) * a.ColumnCount Then anyOut = True
                Next
                If anyIn AndAlso anyOut Then Return Nothing
                Return anyIn
            End Get
            Set(v As Object)
                If CBool(v) Then Merge() Else UnMerge()
            End Set
        End Property

        ''' <summary>Merges each area (across: each row of it); only the top-left value is kept.</summary>
        Public Sub Merge(Optional across As Object = Nothing)
            _sheet.CheckCanChange(_areas, True)
            For Each a As CellArea In _areas
                Dim parts As New List(Of CellArea)
                If across IsNot Nothing AndAlso CBool(across) Then
                    For r As Integer = a.R1 To a.R2
                        parts.Add(New CellArea(r, a.C1, r, a.C2))
                    Next
                Else
                    parts.Add(a)
                End If
                For Each p As CellArea In parts
                    Dim part As CellArea = p
                    _sheet.Merges.RemoveAll(Function(m) m.Intersects(part))
                    If part.RowCount * part.ColumnCount < 2 Then Continue For
                    For Each k As Long In _sheet.KeysIn(part)
                        If k <> _Worksheet.Key(part.R1, part.C1) Then
                            Dim cd As CellData = _sheet.CellMap(k)
                            cd.Value = Nothing : cd.Formula = Nothing : cd.ArrayArea = Nothing
                            _sheet.RemoveCellIfEmpty(_Worksheet.RowOf(k), _Worksheet.ColumnOf(k))
                        End If
                    Next
                    _sheet.Merges.Add(part)
                Next
            Next
            _sheet.Workbook.MarkChanged()
        End Sub

        Public Sub UnMerge()
            _sheet.CheckCanChange(_areas, True)
            For Each a As CellArea In _areas
                Dim area As CellArea = a
                _sheet.Merges.RemoveAll(Function(m) m.Intersects(area))
            Next
            _sheet.Workbook.MarkChanged()
        End Sub

        ''' <summary>Hidden state of whole rows (EntireRow) or whole columns (EntireColumn).</summary>
        Public Property Hidden As Object
            Get
                Dim a As CellArea = First
                If a.C1 = 1 AndAlso a.C2 = MaxColumns Then
                    For r As Integer = a.R1 To a.R2
                        If Not _sheet.HiddenRows.Contains(r) Then Return False
                    Next
                    Return True
                End If
                If a.R1 = 1 AndAlso a.R2 = MaxRows Then
                    For c As Integer = a.C1 To a.C2
                        If Not _sheet.HiddenColumns.Contains(c) Then Return False
                    Next
                    Return True
                End If
                Throw Addressing.ExcelError("Unable to get the Hidden property of the Range class")
            End Get
            Set(v As Object)
                Dim hide As Boolean = CBool(v)
                _sheet.CheckCanChange(_areas, True)
                For Each a As CellArea In _areas
                    If a.C1 = 1 AndAlso a.C2 = MaxColumns Then
                        For r As Integer = a.R1 To a.R2
                            If hide Then _sheet.HiddenRows.Add(r) Else _sheet.HiddenRows.Remove(r)
                        Next
                    ElseIf a.R1 = 1 AndAlso a.R2 = MaxRows Then
                        For c As Integer = a.C1 To a.C2
                            If hide Then _sheet.HiddenColumns.Add(c) Else _sheet.HiddenColumns.Remove(c)
                        Next
                    Else
                        Throw Addressing.ExcelError("Unable to set the Hidden property of the Range class")
                    End If
                Next
                _sheet.Workbook.MarkChanged()
            End Set
        End Property

        ''' <summary>Width of the first column in characters.</summary>
        Public Property ColumnWidth As Object
            Get
                Dim w As Double = _Worksheet.StandardWidth
                ' Only the first column is read, whereas Excel gives Null when the columns' widths
                ' differ.
                If _sheet.HiddenColumns.Contains(First.C1) Then Return 0.0
                _sheet.ColumnWidths.TryGetValue(First.C1, w)
                Return w
            End Get
            Set(v As Object)
                _sheet.CheckCanChange(_areas, True)
                For Each a As CellArea In _areas
                    For c As Integer = a.C1 To a.C2
                        _sheet.ColumnWidths(c) = CDbl(v)
                    Next
                Next
                _sheet.Workbook.MarkChanged()
            End Set
        End Property

        ''' <summary>Height of the first row in points.</summary>
        Public Property RowHeight As Object
            Get
                ' Only the first row is read, whereas Excel gives Null when the rows' heights
                ' differ.
                Return _sheet.RowPoints(First.R1)
            End Get
            Set(v As Object)
                _sheet.CheckCanChange(_areas, True)
                For Each a As CellArea In _areas
                    For r As Integer = a.R1 To a.R2
                        _sheet.RowHeights(r) = CDbl(v)
                    Next
                Next
                _sheet.Workbook.MarkChanged()
            End Set
        End Property

        ''' <summary>Distance in points from column A's left edge.</summary>
        Public ReadOnly Property Left As Object
            Get
                Return _sheet.LeftOf(First.C1)
            End Get
        End Property

        ''' <summary>Distance in points from row 1's top edge.</summary>
        Public ReadOnly Property Top As Object
            Get
                Return _sheet.TopOf(First.R1)
            End Get
        End Property

        Public ReadOnly Property Width As Object
            Get
                Return _sheet.LeftOf(First.C2 + 1) - _sheet.LeftOf(First.C1)
            End Get
        End Property

        Public ReadOnly Property Height As Object
            Get
                Return _sheet.TopOf(First.R2 + 1) - _sheet.TopOf(First.R1)
            End Get
        End Property
#End Region

#Region "Names, selection, picture"
        ''' <summary>The defined name that refers to exactly this range; none fails as in Excel. Setting it defines one.</summary>
        Public Property Name As Object
            Get
                Dim found As Name = _sheet.Workbook.NameForRange(Me)
                If found Is Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return found
            End Get
            Set(v As Object)
                _sheet.Workbook.Names.Add(CStr(v), Me)
            End Set
        End Property

        ''' <summary>Selects the range on the active sheet (fails on a sheet that is not active, as in Excel).</summary>
        Public Function [Select]() As Object
            If Not Object.ReferenceEquals(_sheet.Workbook.ActiveSheetItem, _sheet) Then Throw Addressing.ExcelError("Select method of Range class failed")
            _sheet.SelectionArea = New List(Of CellArea)(_areas)
            _sheet.ActiveCellArea = New CellArea(First.R1, First.C1, First.R1, First.C1)
            _sheet.RaiseSelectionChange(Me)
            Return Nothing
        End Function

        ''' <summary>Makes the first cell the active cell (inside the selection) or selects the range.</summary>
        Public Function Activate() As Object
            Dim r As Integer = First.R1, c As Integer = First.C1
            If _sheet.SelectionArea.Any(Function(a) a.Contains(r, c)) AndAlso _areas.Count = 1 AndAlso First.RowCount * First.ColumnCount = 1 Then
                _sheet.ActiveCellArea = New CellArea(r, c, r, c)
                Return Nothing
            End If
            Return [Select]()
        End Function

        ''' <summary>Puts a bitmap of the cells (grid and shown texts) on the clipboard.</summary>
        Public Function CopyPicture(Optional appearance As XlPictureAppearance = XlPictureAppearance.xlScreen,
                                    Optional format As XlCopyPictureFormat = XlCopyPictureFormat.xlPicture) As Object
            ' appearance and format are ignored, and the clipboard always gets a bitmap of the
            ' first area. Excel's default xlPicture format gives a picture rather than a bitmap,
            ' and the xlPrinter appearance uses the printed look.
            OutputFiles.CopyPictureToClipboard(Me, First)
            Return Nothing
        End Function
#End Region
    End Class

End Namespace
