' Part of the NetOffice stand-in (in-memory Excel): A1/R1C1 addresses, references with sheet names and
' defined names, and Excel's error, shared by the model classes.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports NetOffice.ExcelApi.Enums

Namespace NetOffice.ExcelApi

    ''' <summary>A rectangle of cells (1-based, inclusive).</summary>
    Friend Structure CellArea
        Public R1 As Integer
        Public C1 As Integer
        Public R2 As Integer
        Public C2 As Integer

        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = Math.Min(r1, r2)
            Me.C1 = Math.Min(c1, c2)
            Me.R2 = Math.Max(r1, r2)
            Me.C2 = Math.Max(c1, c2)
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return R2 - R1 + 1
            End Get
        End Property

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return C2 - C1 + 1
            End Get
        End Property

        Public Function Contains(r As Integer, c As Integer) As Boolean
            Return r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2
        End Function

        Public Function Intersects(other As CellArea) As Boolean
            Return other.R1 <= R2 AndAlso other.R2 >= R1 AndAlso other.C1 <= C2 AndAlso other.C2 >= C1
        End Function

        Public Function Union(other As CellArea) As CellArea
            Return New CellArea(Math.Min(R1, other.R1), Math.Min(C1, other.C1), Math.Max(R2, other.R2), Math.Max(C2, other.C2))
        End Function
    End Structure

    Friend Module Addressing
        Public Const MaxRows As Integer = 1048576
        Public Const MaxColumns As Integer = 16384

        ''' <summary>The error Excel gives for a failed call (HRESULT 0x800A03EC).</summary>
        Public Function ExcelError(message As String) As COMException
            Return New COMException(message, &H800A03EC)
        End Function

        Public Function ColumnLetters(column As Integer) As String
            Dim s As String = ""
            Dim c As Integer = column
            Do While c > 0
                Dim m As Integer = (c - 1) Mod 26
                s = ChrW(65 + m) & s
                c = (c - m - 1) \ 26
            Loop
            Return s
        End Function

        Public Function ColumnNumber(letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - 64)
            Next
            Return n
        End Function

        ''' <summary>The sheet name as written in a reference ('My Sheet' quoted when needed).</summary>
        Public Function QuoteSheet(sheetName As String) As String
            If Regex.IsMatch(sheetName, "^[A-Za-z_][A-Za-z0-9_.]*$") AndAlso Not Regex.IsMatch(sheetName, "^[A-Za-z]{1,3}[0-9]+$") Then Return sheetName
            Return "'" & sheetName.Replace("'", "''") & "'"
        End Function

        Public Function AreaAddress(a As CellArea, rowAbsolute As Boolean, columnAbsolute As Boolean) As String
            Dim rp As String = If(rowAbsolute, "$", "")
            Dim cp As String = If(columnAbsolute, "$", "")
            If a.C1 = 1 AndAlso a.C2 = MaxColumns Then Return rp & a.R1 & ":" & rp & a.R2
            If a.R1 = 1 AndAlso a.R2 = MaxRows Then Return cp & ColumnLetters(a.C1) & ":" & cp & ColumnLetters(a.C2)
            Dim first As String = cp & ColumnLetters(a.C1) & rp & a.R1
            If a.R1 = a.R2 AndAlso a.C1 = a.C2 Then Return first
            Return first & ":" & cp & ColumnLetters(a.C2) & rp & a.R2
        End Function

        ''' <summary>
        ''' Whole rows and whole columns come out here as corner cells, such as R1C1:R3C16384.
        ''' Excel's Range.Address in R1C1 style gives R1:R3 or C1:C3 for them.
        ''' </summary>
        Public Function AreaAddressR1C1(a As CellArea, rowAbsolute As Boolean, columnAbsolute As Boolean, baseRow As Integer, baseCol As Integer) As String
            Dim cellRef = Function(r As Integer, c As Integer) As String
                              Dim rs As String = If(rowAbsolute, "R" & r, If(r = baseRow, "R", "R[" & (r - baseRow) & "]"))
                              Dim cs As String = If(columnAbsolute, "C" & c, If(c = baseCol, "C", "C[" & (c - baseCol) & "]"))
                              Return rs & cs
                          End Function
            Dim first As String = cellRef(a.R1, a.C1)
            If a.R1 = a.R2 AndAlso a.C1 = a.C2 Then Return first
            Return first & ":" & cellRef(a.R2, a.C2)
        End Function

        Private ReadOnly CellPattern As New Regex("^\$?([A-Za-z]{1,3})\$?([0-9]+)$")
        Private ReadOnly ColumnPattern As New Regex("^\$?([A-Za-z]{1,3})$")
        Private ReadOnly RowPattern As New Regex("^\$?([0-9]+)$")

        ''' <summary>Parses one area such as A1, $A$1:$B$2, A:C or 1:3 (no sheet part). False when it is not an address.</summary>
        Public Function TryParseArea(text As String, ByRef area As CellArea) As Boolean
            Dim parts As String() = text.Trim().Split(":"c)
            If parts.Length < 1 OrElse parts.Length > 2 Then Return False
            Dim m1 As Match = CellPattern.Match(parts(0))
            If parts.Length = 1 Then
                If Not m1.Success Then Return False
                Dim r As Integer = CInt(m1.Groups(2).Value), c As Integer = ColumnNumber(m1.Groups(1).Value)
                If r < 1 OrElse r > MaxRows OrElse c < 1 OrElse c > MaxColumns Then Return False
                area = New CellArea(r, c, r, c)
                Return True
            End If
            Dim m2 As Match = CellPattern.Match(parts(1))
            If m1.Success AndAlso m2.Success Then
                Dim ra As Integer = CInt(m1.Groups(2).Value), ca As Integer = ColumnNumber(m1.Groups(1).Value)
                Dim rb As Integer = CInt(m2.Groups(2).Value), cb As Integer = ColumnNumber(m2.Groups(1).Value)
                If Math.Min(ra, rb) < 1 OrElse Math.Max(ra, rb) > MaxRows OrElse Math.Min(ca, cb) < 1 OrElse Math.Max(ca, cb) > MaxColumns Then Return False
                area = New CellArea(ra, ca, rb, cb)
                Return True
            End If
            Dim k1 As Match = ColumnPattern.Match(parts(0)), k2 As Match = ColumnPattern.Match(parts(1))
            If k1.Success AndAlso k2.Success Then
                Dim ca As Integer = ColumnNumber(k1.Groups(1).Value), cb As Integer = ColumnNumber(k2.Groups(1).Value)
                If Math.Max(ca, cb) > MaxColumns Then Return False
                area = New CellArea(1, ca, MaxRows, cb)
                Return True
            End If
            Dim w1 As Match = RowPattern.Match(parts(0)), w2 As Match = RowPattern.Match(parts(1))
            If w1.Success AndAlso w2.Success Then
                Dim ra As Integer = CInt(w1.Groups(1).Value), rb As Integer = CInt(w2.Groups(1).Value)
                If Math.Min(ra, rb) < 1 OrElse Math.Max(ra, rb) > MaxRows Then Return False
                area = New CellArea(ra, 1, rb, MaxColumns)
                Return True
            End If
            Return False
        End Function

        ''' <summary>Splits "Sheet1!A1", "'My Sheet'!A1" or "[Book1]Sheet1!A1" into sheet name and address.</summary>
        Public Sub SplitSheet(text As String, ByRef sheetName As String, ByRef address As String)
            sheetName = Nothing
            address = text
            Dim bang As Integer = text.LastIndexOf("!"c)
            If bang < 0 Then Return
            Dim sheetPart As String = text.Substring(0, bang)
            address = text.Substring(bang + 1)
            If sheetPart.StartsWith("'") AndAlso sheetPart.EndsWith("'") AndAlso sheetPart.Length >= 2 Then
                sheetPart = sheetPart.Substring(1, sheetPart.Length - 2).Replace("''", "'")
            End If
            Dim close As Integer = sheetPart.IndexOf("]"c)
            If sheetPart.StartsWith("[") AndAlso close > 0 Then sheetPart = sheetPart.Substring(close + 1)
            sheetName = sheetPart
        End Sub

        ''' <summary>
        ''' Resolves a reference as Worksheet.Range does: addresses (with or without sheet part, several
        ''' areas separated by commas) and defined names seen from the sheet. Returns the sheet and areas.
        ''' </summary>
        Public Function Resolve(sheet As Worksheet, reference As String, ByRef target As Worksheet) As List(Of CellArea)
            Dim text As String = If(reference, "").Trim()
            If text.StartsWith("=") Then text = text.Substring(1).Trim()
            If text = "" Then Throw ExcelError("Method 'Range' of object '_Worksheet' failed")
            Dim areas As New List(Of CellArea)
            target = Nothing
            For Each piece As String In SplitUnion(text)
                Dim sheetName As String = Nothing, address As String = Nothing
                SplitSheet(piece.Trim(), sheetName, address)
                Dim pieceSheet As Worksheet = sheet
                If sheetName IsNot Nothing Then
                    pieceSheet = sheet.Workbook.FindSheet(sheetName)
                    If pieceSheet Is Nothing Then Throw ExcelError("Method 'Range' of object '_Worksheet' failed")
                End If
                Dim a As CellArea
                If TryParseArea(address, a) Then
                    areas.Add(a)
                Else
                    Dim definedName As Name = sheet.Workbook.LookupName(address, pieceSheet)
                    If definedName Is Nothing Then Throw ExcelError("Method 'Range' of object '_Worksheet' failed")
                    Dim named As Range = definedName.RefersToRange
                    pieceSheet = named.Worksheet
                    areas.AddRange(named.AreaList)
                End If
                If target Is Nothing Then
                    target = pieceSheet
                ElseIf Not Object.ReferenceEquals(target, pieceSheet) Then
                    Throw ExcelError("Method 'Range' of object '_Worksheet' failed")
                End If
            Next
            Return areas
        End Function

        ''' <summary>Splits at commas that are outside quotes.</summary>
        Private Function SplitUnion(text As String) As List(Of String)
            Dim result As New List(Of String)
            Dim sb As New StringBuilder()
            Dim quoted As Boolean = False
            For Each ch As Char In text
                If ch = "'"c Then quoted = Not quoted
                If ch = ","c AndAlso Not quoted Then
                    result.Add(sb.ToString())
                    sb.Clear()
                Else
                    sb.Append(ch)
                End If
            Next
            result.Add(sb.ToString())
            Return result
        End Function

        ''' <summary>A 0-based 2-D array as Excel's 1-based one.</summary>
        Public Function OneBased(values As Object(,)) As Object(,)
            Dim rows As Integer = values.GetLength(0), cols As Integer = values.GetLength(1)
            Dim result As Object(,) = CType(Array.CreateInstance(GetType(Object), New Integer() {rows, cols}, New Integer() {1, 1}), Object(,))
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To cols - 1
                    result(r + 1, c + 1) = values(r, c)
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' Only single-cell references match. Whole-column and whole-row references such as A:C or
        ''' 1:3 stay as they are, while Excel's ConvertFormula converts them too.
        ''' </summary>
        Private ReadOnly A1RefPattern As New Regex("(?<![A-Za-z0-9_\]\.])(\$?)([A-Za-z]{1,3})(\$?)([0-9]+)(?![A-Za-z0-9_\(\[])")
        Private ReadOnly R1C1RefPattern As New Regex("(?<![A-Za-z0-9_])R(\[-?[0-9]+\]|[0-9]+)?C(\[-?[0-9]+\]|[0-9]+)?(?![A-Za-z0-9_\(])")

        ''' <summary>Rewrites the cell references of a formula between A1 and R1C1 style (text in quotes untouched).</summary>
        Public Function ConvertFormula(formula As String, fromStyle As XlReferenceStyle, toStyle As XlReferenceStyle, baseRow As Integer, baseCol As Integer) As String
            If formula Is Nothing OrElse fromStyle = toStyle Then Return formula
            ' Only text inside double quotes is skipped. A sheet name in single quotes that looks
            ' like a cell, such as 'Q1'!A1, has its name rewritten as well, which Excel does not
            ' do.
            Dim parts As String() = formula.Split(""""c)
            For i As Integer = 0 To parts.Length - 1 Step 2
                If fromStyle = XlReferenceStyle.xlR1C1 Then
                    parts(i) = R1C1RefPattern.Replace(parts(i),
                        Function(m As Match) As String
                            Dim rowText As String = m.Groups(1).Value, colText As String = m.Groups(2).Value
                            Dim rowAbs As Boolean = rowText <> "" AndAlso Not rowText.StartsWith("[")
                            Dim colAbs As Boolean = colText <> "" AndAlso Not colText.StartsWith("[")
                            Dim r As Integer = If(rowText = "", baseRow, If(rowAbs, CInt(rowText), baseRow + CInt(rowText.Trim("["c, "]"c))))
                            Dim c As Integer = If(colText = "", baseCol, If(colAbs, CInt(colText), baseCol + CInt(colText.Trim("["c, "]"c))))
                            Return If(colAbs, "$", "") & ColumnLetters(c) & If(rowAbs, "$", "") & r
                        End Function)
                Else
                    parts(i) = A1RefPattern.Replace(parts(i),
                        Function(m As Match) As String
                            Dim c As Integer = ColumnNumber(m.Groups(2).Value), r As Integer = CInt(m.Groups(4).Value)
                            Dim rs As String = If(m.Groups(3).Value = "$", "R" & r, If(r = baseRow, "R", "R[" & (r - baseRow) & "]"))
                            Dim cs As String = If(m.Groups(1).Value = "$", "C" & c, If(c = baseCol, "C", "C[" & (c - baseCol) & "]"))
                            Return rs & cs
                        End Function)
                End If
            Next
            Return String.Join("""", parts)
        End Function
    End Module

End Namespace
