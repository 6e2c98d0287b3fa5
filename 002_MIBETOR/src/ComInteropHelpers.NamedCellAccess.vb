' Reads and writes worksheet cells addressed by Excel names, and rewrites a shape's hyperlink from
' named-cell values. Option Compare Text makes every InStr, Replace, Like, StrComp and string
' comparison here case-insensitive. Plain keys get the shared Separator prefix before lookup, so
' callers can pass bare field names. The indexer's Get coerces the value by a column kind from
' ExcelExportHelper.ReportConfigs; its Set writes only into cells without formulas and pauses the
' WatchedSheet hook while it writes. ClearHyperlinkShape calls ReplaceNameReference once per
' placeholder.
Option Compare Text

Imports System.Drawing
Imports System.Drawing.Imaging
Imports NetOffice.ExcelApi

Partial Friend Class ComInteropHelpers

    ''' <summary>
    ''' Returns True when this shape, or any shape nested in its group, is a form control or carries
    ''' an OLE object; reading GroupItems on a non-group shape throws, and that error is swallowed.
    ''' </summary>
    Private Function RemoveShapeTree(as_Shape As Shape) As Boolean
        Dim by_Resultado As Boolean = False
        Dim do_Encontrou As Boolean = False
        Dim if_OleFormat As Boolean = False

        Try
            For Each if_Shape As Shape In as_Shape.GroupItems
                If RemoveShapeTree(if_Shape) Then
                    by_Resultado = True
                End If
            Next
        Catch on_Exception As Exception
        End Try

        ' Reading FormControlType throws for shapes that are not form controls, so success alone
        ' marks a form control.
        Try
            Dim or_Tipo As Object = as_Shape.FormControlType
            do_Encontrou = True
        Catch on_Exception As Exception
            do_Encontrou = False
        End Try

        If Not do_Encontrou Then
            ' The OLE probe runs only for non-form-control shapes; a readable ProgId marks an OLE
            ' object.
            Try
                Dim add_ProgId As String = as_Shape.OLEFormat.ProgId
                if_OleFormat = True
            Catch on_Exception As Exception
                if_OleFormat = False
            End Try
        End If

        If if_OleFormat Then
            by_Resultado = True
        ElseIf do_Encontrou Then
            by_Resultado = True
        End If

        Return by_Resultado
    End Function

    ''' <summary>
    ''' Encodes the image in memory in the given format and writes the bytes to the file, replacing
    ''' any existing content; do_Format must be an ImageFormat or DirectCast throws.
    ''' </summary>
    Public Shared Sub SaveImageToResource(as_Image As Image, by_Nome_Arquivo As String, do_Format As Object)
        Dim if_MemoryStream As System.IO.MemoryStream = New System.IO.MemoryStream()
        as_Image.Save(if_MemoryStream, DirectCast(do_Format, ImageFormat))

        Dim in_bytes As Byte() = if_MemoryStream.ToArray()
        My.Computer.FileSystem.WriteAllBytes(by_Nome_Arquivo, in_bytes, False)
    End Sub

    ''' <summary>
    ''' Replaces every occurrence of do_Campo in the text with the value of the same-named range,
    ''' matched case-insensitively. When is_Replace is False the raw value goes through Format with
    ''' in_Range_Padrao, so a value of 3.5 with "0.00" turning "x=F" into "x=3.50"; when True the
    ''' cell's displayed Text is used. Text without the placeholder returns at once, before any
    ''' workbook lookup.
    ''' </summary>
    Private Function ReplaceNameReference(as_WorkSheet As Worksheet, by_Texto As String, do_Campo As String, if_Opcao As AppConstants.ColumnKind, in_Range_Padrao As String, is_Replace As Boolean) As String
        Dim on_Workbook As Workbook
        Dim or_Name As Name = Nothing
        Dim add_RangeAux As Range = Nothing
        Dim and_RangeValor As String

        If InStr(by_Texto, do_Campo) = 0 Then Return by_Texto

        on_Workbook = as_WorkSheet.Parent

        Try
            or_Name = on_Workbook.Names.Item(do_Campo)
        Catch on_Exception As Exception
        End Try

        ' A placeholder found in the text but not defined as a workbook name is an error, not a
        ' silent skip.
        If or_Name Is Nothing Then
            Throw New ApplicationException([Module].t(Of String)(1387437417) & do_Campo & [Module].s(Of String)(420508970))
        End If

        add_RangeAux = as_WorkSheet.Range(do_Campo)

        If Not is_Replace Then
            and_RangeValor = Format(add_RangeAux.Value, in_Range_Padrao)
            by_Texto = Replace(by_Texto, do_Campo, and_RangeValor)
        Else
            by_Texto = Replace(by_Texto, do_Campo, CStr(add_RangeAux.Text))
        End If

        Return by_Texto
    End Function


    ''' <summary>
    ''' Finds one fixed-name shape; with by_Mostra_Erro it is simply deleted, otherwise its
    ''' hyperlink is rebuilt with placeholders replaced by named-cell values.
    ''' </summary>
    Private Sub ClearHyperlinkShape(as_WorkSheet As Worksheet, by_Mostra_Erro As Boolean)
        Dim in_Texto As String
        Dim do_Shape As Shape = Nothing
        Dim if_Hyperlink As Hyperlink

        Try
            do_Shape = as_WorkSheet.Shapes.Item([Module].w(Of String)(-1131189321))
        Catch on_Exception As Exception
        End Try

        If do_Shape IsNot Nothing Then
            If by_Mostra_Erro Then
                Try
                    do_Shape.Delete()
                Catch on_Exception As Exception
                End Try
            Else
                if_Hyperlink = do_Shape.Hyperlink

                If if_Hyperlink IsNot Nothing Then
                    in_Texto = if_Hyperlink.Address

                    ' The sub-address is appended after a joiner so the placeholders in both parts
                    ' are replaced in one pass.
                    If if_Hyperlink.SubAddress <> "" Then
                        in_Texto = in_Texto & [Module].y(Of String)(2135215937) & if_Hyperlink.SubAddress
                    End If

                    in_Texto = ReplaceNameReference(as_WorkSheet, in_Texto, [Module].s(Of String)(-696760089), AppConstants.ColumnKind.Formatted, [Module].u(Of String)(-1558016608), False)

                    ' This substitution comes before the zero check, so a missing name throws
                    ' before the shape can be deleted; a zero in the checked cell removes the
                    ' shape instead of relinking it.
                    If as_WorkSheet.Range([Module].r(Of String)(84929613)).Value = 0 Then
                        do_Shape.Delete()
                        Return
                    End If

                    in_Texto = ReplaceNameReference(as_WorkSheet, in_Texto, [Module].u(Of String)(1097546296), AppConstants.ColumnKind.Formatted, [Module].u(Of String)(-1558016608), False)
                    in_Texto = ReplaceNameReference(as_WorkSheet, in_Texto, [Module].x(Of String)(-1548855216), AppConstants.ColumnKind.Text, "", True)
                    in_Texto = ReplaceNameReference(as_WorkSheet, in_Texto, [Module].s(Of String)(1920595629), AppConstants.ColumnKind.Display, "", True)

                    ' The old hyperlink is deleted and a new one added on the same shape; any COM
                    ' failure becomes an ApplicationException carrying the inner message when
                    ' present.
                    Try
                        do_Shape.Hyperlink.Delete()
                        as_WorkSheet.Hyperlinks.Add(do_Shape, in_Texto)
                        do_Shape.Hyperlink.ScreenTip = [Module].w(Of String)(882969671)
                    Catch on_Exception As Exception
                        Throw New ApplicationException([Module].w(Of String)(564537469) & on_Exception.Message & If(on_Exception.InnerException IsNot Nothing, [Module].t(Of String)(-1393823336) & on_Exception.InnerException.Message, ""))
                    End Try
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Default indexer over named ranges of _worksheet. Keys without the marker are taken as field
    ''' names: they are prefixed with Separator and later coerced by column kind.
    ''' </summary>
    Default Public Property Item(as_Key As String) As Object
        Get
            Dim do_Cell As Range = Nothing
            Dim if_Merge As Object = Nothing
            Dim in_Valor As Object = Nothing
            Dim is_Importer As ColumnMetadataImporter = Nothing
            Dim or_Campo As String = Nothing
            Dim add_Posicao As Integer = 0
            Dim by_Range As Range
            Dim on_Tipo As Integer = 0

            or_Campo = ""
            in_Valor = ""

            If InStr(as_Key, [Module].y(Of String)(605134919)) = 0 Then
                or_Campo = as_Key
                as_Key = Separator & as_Key
            End If

            Try
                by_Range = _worksheet.Range(as_Key)

                ' A multi-cell range is merged only when MergeCells returns a Boolean True; then
                ' the first cell stands for it. Otherwise cell values are joined, each preceded by
                ' a joiner, so cells "a" and "b" give joiner+"a"+joiner+"b".
                If by_Range.Cells.Count = 1 Then
                    in_Valor = by_Range.Value
                Else
                    if_Merge = by_Range.MergeCells

                    If VarType(if_Merge) <> [Module].w(Of Integer)(584383771) Then
                        For Each do_Cell In by_Range.Cells
                            in_Valor = in_Valor & [Module].y(Of String)(665937440) & do_Cell.Value
                        Next
                    ElseIf if_Merge = True Then
                        in_Valor = by_Range.Cells(1, 1).Value
                    Else
                        For Each do_Cell In by_Range.Cells
                            in_Valor = in_Valor & [Module].r(Of String)(916809920) & do_Cell.Value
                        Next
                    End If
                End If

            Catch on_Exception As Exception
                in_Valor = Nothing
            End Try

            If or_Campo <> "" Then
                is_Importer = ExcelExportHelper.ReportConfigs(_cacheKey).Options

                ' For names matching these patterns, the text from the last marker onward is
                ' dropped and the stem is looked up first under _labelKey, then in DefaultColumns.
                If or_Campo Like [Module].y(Of String)(-1521986167) OrElse or_Campo Like [Module].x(Of String)(-995919465) OrElse or_Campo Like [Module].v(Of String)(-1765165594) Then
                    add_Posicao = InStrRev(or_Campo, [Module].r(Of String)(-259346667))
                    or_Campo = Left(or_Campo, add_Posicao - 1)
                    on_Tipo = is_Importer.GetColumnKind(_labelKey, or_Campo)

                    If on_Tipo = -1 Then
                        on_Tipo = is_Importer.GetColumnKind(is_Importer.DefaultColumns, or_Campo)
                    End If
                Else
                    ' Other names are tried in TableName, then KeyColumn, then ValueColumn; -1
                    ' from GetColumnKind means the column is unknown there.
                    on_Tipo = is_Importer.GetColumnKind(TableName, or_Campo)

                    If on_Tipo = -1 Then
                        on_Tipo = is_Importer.GetColumnKind(KeyColumn, or_Campo)

                        If on_Tipo = -1 Then
                            on_Tipo = is_Importer.GetColumnKind(ValueColumn, or_Campo)
                        End If
                    End If
                End If

                If on_Tipo <> -1 Then
                    ' Kind 0 is trimmed text with two substitutions, kind 2 falls back to 0 when
                    ' not numeric, kind 1 becomes DBNull when not a date.
                    If on_Tipo = 0 Then
                        in_Valor = Trim(CStr(in_Valor))

                        If in_Valor <> "" Then
                            in_Valor = Replace(CStr(in_Valor), [Module].y(Of String)(1444136950), [Module].s(Of String)(-666473032))
                            in_Valor = Replace(CStr(in_Valor), [Module].x(Of String)(-2134983470), [Module].x(Of String)(-369075820))
                        End If
                    ElseIf on_Tipo = 2 Then
                        If Not IsNumeric(in_Valor) Then
                            in_Valor = 0
                        End If
                    ElseIf on_Tipo = 1 Then
                        If Not IsDate(in_Valor) Then
                            in_Valor = DBNull.Value
                        End If
                    End If

                Else

                    ' Names with no column kind are converted by key: one key prefix and two exact
                    ' keys to Boolean, one key to Integer, three keys to Decimal; a failed
                    ' conversion is rethrown naming the key.
                    Try
                        If StrComp(Left(as_Key, Len(Separator & [Module].v(Of String)(858740514))), Separator & [Module].y(Of String)(766679833)) = 0 OrElse StrComp(as_Key, Separator & [Module].x(Of String)(2063240517)) = 0 OrElse StrComp(as_Key, Separator & [Module].s(Of String)(-925734143)) = 0 Then
                            in_Valor = CBool(in_Valor)
                        ElseIf StrComp(as_Key, Separator & [Module].x(Of String)(1708261378)) = 0 Then
                            in_Valor = CInt(in_Valor)
                        ElseIf StrComp(as_Key, Separator & [Module].w(Of String)(881259957)) = 0 OrElse StrComp(as_Key, Separator & [Module].v(Of String)(-1556309362)) = 0 Then
                            in_Valor = CDec(in_Valor)
                        ElseIf StrComp(as_Key, Separator & [Module].w(Of String)(1782615956)) = 0 Then
                            in_Valor = CDec(in_Valor)
                        End If

                    Catch on_Exception As Exception
                        Throw New ApplicationException([Module].v(Of String)(-629412972) & as_Key & [Module].s(Of String)(471958105) & on_Exception.Message)
                    End Try

                End If

            End If

            Return in_Valor
        End Get


        Set(value As Object)
            Dim by_Formula As Object = Nothing
            Dim do_Range As Range = Nothing
            ' WatchedSheet is cleared while writing so its handler does not see this write, and is
            ' set back to _worksheet in Finally even when the write throws.
            Dim if_Monitorado As Boolean = WatchedSheet IsNot Nothing

            If if_Monitorado Then WatchedSheet = Nothing

            Try
                If InStr(as_Key, [Module].x(Of String)(-1776951437)) = 0 Then
                    as_Key = Separator & as_Key
                End If

                do_Range = _worksheet.Range(as_Key)

                If VarType(value) = VariantType.String Then
                    value = Replace(CStr(value), [Module].w(Of String)(-1795532596), [Module].t(Of String)(-1684383957))
                End If

                ' Only the first cell is written, and only when HasFormula returns a value of the
                ' checked variant type that is False; formula cells keep their formulas.
                by_Formula = do_Range.HasFormula

                If VarType(by_Formula) = [Module].u(Of Integer)(1403326819) Then
                    If Not by_Formula Then
                        do_Range.Cells(1, 1).Value = value
                    End If
                End If

            Catch on_Exception As Exception
                Throw
            Finally
                If if_Monitorado Then WatchedSheet = _worksheet
            End Try

        End Set
    End Property

    Private Sub ResetRange(range_SI As Range)

    End Sub

    ''' <summary>
    ''' Resolves a name on _worksheet, adding the Separator prefix when absent; an unknown name
    ''' returns Nothing instead of throwing.
    ''' </summary>
    Friend Function GetRange(as_SICode As String) As Range
        Dim by_Range As Range

        If StrComp(Left(as_SICode, Len(Separator)), Separator) <> 0 Then
            as_SICode = Separator & as_SICode
        End If

        Try

            by_Range = _worksheet.Range(as_SICode)

        Catch on_Exception As Exception
            by_Range = Nothing
        End Try

        Return by_Range
    End Function

End Class
