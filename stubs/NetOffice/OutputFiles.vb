' Part of the NetOffice stand-in (in-memory Excel): what Excel writes out for a sheet — a PDF of the
' shown cell texts (ExportAsFixedFormat/PrintOut to file) and a bitmap of a range on the clipboard
' (Range.CopyPicture) — and picture sizes for Shapes.AddPicture.
Imports System.Drawing
Imports System.Globalization
Imports System.Text

Namespace NetOffice.ExcelApi

    Friend Module OutputFiles

        ''' <summary>The rows of shown texts of the print area (or used range), tab-separated.</summary>
        Private Function SheetLines(sheet As Worksheet, ignorePrintArea As Boolean) As List(Of String)
            Dim area As CellArea = sheet.UsedArea()
            If Not ignorePrintArea AndAlso sheet.PageSetup.PrintArea <> "" Then area = sheet.Range(sheet.PageSetup.PrintArea).AreaList(0)
            Dim lines As New List(Of String)
            For r As Integer = area.R1 To area.R2
                If sheet.HiddenRows.Contains(r) Then Continue For
                Dim cells As New List(Of String)
                For c As Integer = area.C1 To area.C2
                    If sheet.HiddenColumns.Contains(c) Then Continue For
                    cells.Add(Range.DisplayText(sheet.GetCell(r, c)))
                Next
                lines.Add(String.Join(vbTab, cells).TrimEnd())
            Next
            Return lines
        End Function

        ''' <summary>Writes a one-page-per-50-lines PDF (Helvetica, characters outside Latin-1 as '?').</summary>
        Public Sub WritePdf(sheet As Worksheet, path As String, ignorePrintArea As Boolean)
            ' The layout ignores the page setup (orientation, margins, scaling, headers) and all
            ' cell formatting. Each page is A4 portrait with at most 50 plain text lines in
            ' 9-point Helvetica. Excel instead prints the formatted sheet according to its page
            ' setup.
            Dim lines As List(Of String) = SheetLines(sheet, ignorePrintArea)
            If lines.Count = 0 Then lines.Add("")
            Dim pages As New List(Of List(Of String))
            For i As Integer = 0 To lines.Count - 1 Step 50
                pages.Add(lines.Skip(i).Take(50).ToList())
            Next
            Dim objects As New List(Of String)
            objects.Add("<< /Type /Catalog /Pages 2 0 R >>")
            Dim kids As New StringBuilder()
            For p As Integer = 0 To pages.Count - 1
                kids.Append(4 + p * 2).Append(" 0 R ")
            Next
            objects.Add("<< /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pages.Count & " >>")
            objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>")
            For Each page As List(Of String) In pages
                Dim content As New StringBuilder("BT /F1 9 Tf 40 800 Td 12 TL" & vbLf)
                For Each line As String In page
                    content.Append("(").Append(PdfText(line.Replace(vbTab, "    "))).Append(") Tj T*").Append(vbLf)
                Next
                content.Append("ET")
                Dim streamNumber As Integer = objects.Count + 2
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & streamNumber & " 0 R >>")
                objects.Add("<< /Length " & Encoding.GetEncoding(28591).GetByteCount(content.ToString()) & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
            Next
            Dim latin1 As Encoding = Encoding.GetEncoding(28591)
            Using stream As New IO.MemoryStream()
                Dim write = Sub(s As String)
                                Dim b As Byte() = latin1.GetBytes(s)
                                stream.Write(b, 0, b.Length)
                            End Sub
                write("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i As Integer = 0 To objects.Count - 1
                    offsets.Add(stream.Position)
                    write((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref As Long = stream.Position
                write("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o As Long In offsets
                    write(o.ToString("0000000000", CultureInfo.InvariantCulture) & " 00000 n " & vbLf)
                Next
                write("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                IO.File.WriteAllBytes(path, stream.ToArray())
            End Using
        End Sub

        Private Function PdfText(text As String) As String
            Dim sb As New StringBuilder()
            For Each ch As Char In text
                If ch = "("c OrElse ch = ")"c OrElse ch = "\"c Then
                    sb.Append("\"c).Append(ch)
                ElseIf AscW(ch) < 32 OrElse AscW(ch) > 255 Then
                    sb.Append("?"c)
                Else
                    sb.Append(ch)
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Draws the cells of the area (grid, shown texts) at 96 dpi.</summary>
        Public Function RenderArea(sheet As Worksheet, area As CellArea) As Bitmap
            Dim scale As Double = 96.0 / 72.0
            Dim width As Integer = Math.Max(1, CInt(Math.Round((sheet.LeftOf(area.C2 + 1) - sheet.LeftOf(area.C1)) * scale)))
            Dim height As Integer = Math.Max(1, CInt(Math.Round((sheet.TopOf(area.R2 + 1) - sheet.TopOf(area.R1)) * scale)))
            Dim bmp As New Bitmap(Math.Min(width, 8000), Math.Min(height, 8000))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' Every cell text is drawn in black 8.25-point Arial, whatever the cell's font,
                ' color or alignment, and each side of the bitmap is cut at 8000 pixels. Excel's
                ' picture shows the formatted cells.
                Using font As New System.Drawing.Font("Arial", 8.25F), pen As New Pen(Color.LightGray)
                    For r As Integer = area.R1 To area.R2
                        Dim y As Single = CSng((sheet.TopOf(r) - sheet.TopOf(area.R1)) * scale)
                        Dim h As Single = CSng(sheet.RowPoints(r) * scale)
                        If h <= 0 OrElse y > bmp.Height Then Continue For
                        For c As Integer = area.C1 To area.C2
                            Dim x As Single = CSng((sheet.LeftOf(c) - sheet.LeftOf(area.C1)) * scale)
                            Dim w As Single = CSng(sheet.ColumnPoints(c) * scale)
                            If w <= 0 OrElse x > bmp.Width Then Continue For
                            g.DrawRectangle(pen, x, y, w, h)
                            Dim text As String = Range.DisplayText(sheet.GetCell(r, c))
                            If text <> "" Then g.DrawString(text, font, Brushes.Black, New RectangleF(x + 1, y + 1, w - 2, h - 2))
                        Next
                    Next
                End Using
            End Using
            Return bmp
        End Function

        ''' <summary>Puts the picture of the area on the clipboard (from an STA thread, as the clipboard needs).</summary>
        Public Sub CopyPictureToClipboard(rng As Range, area As CellArea)
            Dim bmp As Bitmap = RenderArea(rng.Worksheet, area)
            If Threading.Thread.CurrentThread.GetApartmentState() = Threading.ApartmentState.STA Then
                System.Windows.Forms.Clipboard.SetImage(bmp)
            Else
                Dim failure As Exception = Nothing
                Dim t As New Threading.Thread(Sub()
                                                  Try
                                                      System.Windows.Forms.Clipboard.SetImage(bmp)
                                                  Catch ex As Exception
                                                      failure = ex
                                                  End Try
                                              End Sub)
                t.SetApartmentState(Threading.ApartmentState.STA)
                t.Start()
                t.Join()
                If failure IsNot Nothing Then Throw Addressing.ExcelError("CopyPicture method of Range class failed")
            End If
        End Sub

        ''' <summary>Size of a picture file in points.</summary>
        Public Function PictureSize(path As String) As SizeF
            Try
                Using img As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(path)))
                    Return New SizeF(CSng(img.Width * 72.0 / If(img.HorizontalResolution > 0, img.HorizontalResolution, 96)),
                                     CSng(img.Height * 72.0 / If(img.VerticalResolution > 0, img.VerticalResolution, 96)))
                End Using
            Catch ex As Exception
                ' A missing or unreadable picture file gives a size of 72 by 72 points here,
                ' whereas Excel's Shapes.AddPicture fails on such a file.
                Return New SizeF(72, 72)
            End Try
        End Function
    End Module

End Namespace
