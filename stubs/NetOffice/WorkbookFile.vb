' Part of the NetOffice stand-in (in-memory Excel): the file a workbook is saved to. It is a plain
' XML file of the model (sheets with cells, sizes, merges; defined names), not a real .xlsx; opening
' such a file reads it back, any other file opens as one empty sheet.
Imports System.Globalization
Imports System.Xml.Linq

Namespace NetOffice.ExcelApi

    Friend Module WorkbookFile

        ''' <summary>
        ''' Unlike a real workbook file, this does not write shapes, hyperlinks, sheet or workbook
        ''' protection, page setup or sheet visibility. A file reopened through Load therefore comes
        ''' back without them.
        ''' </summary>
        Public Sub Save(wb As Workbook, path As String)
            Dim root As New XElement("workbook")
            For Each ws As Worksheet In wb.SheetList
                Dim sheet As New XElement("sheet", New XAttribute("name", ws.Name))
                For Each p As KeyValuePair(Of Long, CellData) In ws.CellMap.OrderBy(Function(x) x.Key)
                    Dim cd As CellData = p.Value
                    Dim cell As New XElement("cell", New XAttribute("r", _Worksheet.RowOf(p.Key)), New XAttribute("c", _Worksheet.ColumnOf(p.Key)))
                    If cd.Formula IsNot Nothing Then cell.Add(New XAttribute("formula", cd.Formula))
                    If cd.ArrayArea.HasValue Then cell.Add(New XAttribute("array", AreaAddress(cd.ArrayArea.Value, False, False)))
                    If cd.NumberFormat IsNot Nothing Then cell.Add(New XAttribute("format", cd.NumberFormat))
                    If Not cd.Locked Then cell.Add(New XAttribute("locked", False))
                    If cd.Value IsNot Nothing Then
                        cell.Add(New XAttribute("type", cd.Value.GetType().Name))
                        cell.Value = If(TypeOf cd.Value Is Date, DirectCast(cd.Value, Date).ToString("o", CultureInfo.InvariantCulture), Convert.ToString(cd.Value, CultureInfo.InvariantCulture))
                    End If
                    sheet.Add(cell)
                Next
                For Each p As KeyValuePair(Of Integer, Double) In ws.ColumnWidths
                    sheet.Add(New XElement("column", New XAttribute("c", p.Key), New XAttribute("width", p.Value)))
                Next
                For Each p As KeyValuePair(Of Integer, Double) In ws.RowHeights
                    sheet.Add(New XElement("row", New XAttribute("r", p.Key), New XAttribute("height", p.Value)))
                Next
                For Each r As Integer In ws.HiddenRows
                    sheet.Add(New XElement("hiddenRow", New XAttribute("r", r)))
                Next
                For Each c As Integer In ws.HiddenColumns
                    sheet.Add(New XElement("hiddenColumn", New XAttribute("c", c)))
                Next
                For Each m As CellArea In ws.Merges
                    sheet.Add(New XElement("merge", New XAttribute("ref", AreaAddress(m, False, False))))
                Next
                root.Add(sheet)
            Next
            For Each n As Name In wb.NameList
                Dim e As New XElement("name", New XAttribute("name", n.LocalName), New XAttribute("refersTo", CStr(n.RefersTo)), New XAttribute("visible", n.Visible))
                If n.Scope IsNot Nothing Then e.Add(New XAttribute("sheet", n.Scope.Name))
                root.Add(e)
            Next
            If wb.ActiveSheetItem IsNot Nothing Then root.Add(New XAttribute("active", wb.ActiveSheetItem.Name))
            root.Save(path)
        End Sub

        ''' <summary>Reads a file written by Save into wb; False for any other file.</summary>
        Public Function Load(wb As Workbook, path As String) As Boolean
            Dim root As XElement
            Try
                root = XElement.Load(path)
            Catch ex As Exception
                Return False
            End Try
            If root.Name.LocalName <> "workbook" Then Return False
            For Each sheet As XElement In root.Elements("sheet")
                Dim ws As New Worksheet(wb, CStr(sheet.Attribute("name")))
                wb.SheetList.Add(ws)
                For Each cell As XElement In sheet.Elements("cell")
                    Dim cd As CellData = ws.GetOrAddCell(CInt(cell.Attribute("r")), CInt(cell.Attribute("c")))
                    If cell.Attribute("formula") IsNot Nothing Then cd.Formula = CStr(cell.Attribute("formula"))
                    If cell.Attribute("format") IsNot Nothing Then cd.NumberFormat = CStr(cell.Attribute("format"))
                    If cell.Attribute("locked") IsNot Nothing Then cd.Locked = CBool(cell.Attribute("locked"))
                    If cell.Attribute("array") IsNot Nothing Then
                        Dim a As CellArea
                        If TryParseArea(CStr(cell.Attribute("array")), a) Then cd.ArrayArea = a
                    End If
                    Select Case CStr(cell.Attribute("type"))
                        Case "Double" : cd.Value = Double.Parse(cell.Value, CultureInfo.InvariantCulture)
                        Case "Boolean" : cd.Value = Boolean.Parse(cell.Value)
                        Case "DateTime" : cd.Value = Date.Parse(cell.Value, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                        Case Nothing
                        Case Else : cd.Value = cell.Value
                    End Select
                Next
                For Each e As XElement In sheet.Elements("column")
                    ws.ColumnWidths(CInt(e.Attribute("c"))) = CDbl(e.Attribute("width"))
                Next
                For Each e As XElement In sheet.Elements("row")
                    ws.RowHeights(CInt(e.Attribute("r"))) = CDbl(e.Attribute("height"))
                Next
                For Each e As XElement In sheet.Elements("hiddenRow")
                    ws.HiddenRows.Add(CInt(e.Attribute("r")))
                Next
                For Each e As XElement In sheet.Elements("hiddenColumn")
                    ws.HiddenColumns.Add(CInt(e.Attribute("c")))
                Next
                For Each e As XElement In sheet.Elements("merge")
                    Dim a As CellArea
                    If TryParseArea(CStr(e.Attribute("ref")), a) Then ws.Merges.Add(a)
                Next
            Next
            If wb.SheetList.Count = 0 Then Return False
            For Each e As XElement In root.Elements("name")
                Dim scope As Worksheet = Nothing
                If e.Attribute("sheet") IsNot Nothing Then scope = wb.FindSheet(CStr(e.Attribute("sheet")))
                wb.NameList.Add(New Name(wb, scope, CStr(e.Attribute("name")), CStr(e.Attribute("refersTo")), CBool(e.Attribute("visible"))))
            Next
            wb.ActiveSheetItem = If(wb.FindSheet(CStr(root.Attribute("active"))), wb.SheetList(0))
            Return True
        End Function
    End Module

End Namespace
