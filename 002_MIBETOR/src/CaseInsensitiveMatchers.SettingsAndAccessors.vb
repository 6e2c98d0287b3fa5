Option Compare Text

Imports System.Runtime.CompilerServices
Imports System.Text
Imports NetOffice.ExcelApi

Partial Friend Class CaseInsensitiveMatchers

    ''' <summary>
    ''' Walks right from the given column until it finds a hidden column, then walks down that
    ''' column from the given row until it finds a cell that is neither merged nor named. Column and
    ''' row are ByRef, so the caller sees where the scan stopped. A Hidden or MergeCells value that
    ''' is not a Boolean, as with a mixed range, is skipped like a visible column or a merged cell.
    ''' Neither loop has an upper bound.
    ''' </summary>
    Public Function FindRange(ByVal sheet As Worksheet, ByRef column As Integer, ByRef row As Integer) As Range
        Do
            Dim hidden As Object = sheet.Cells(1, column).EntireColumn.Hidden
            If hidden.GetType() IsNot GetType(Boolean) Then
                column += 1
            ElseIf hidden = False Then
                column += 1
            Else
                Do
                    Dim merged As Object = sheet.Cells(row, column).MergeCells
                    If merged.GetType() IsNot GetType(Boolean) Then
                        row += 1
                    ElseIf merged = True Then
                        row += 1
                    Else
                        Dim cell As Range = sheet.Cells(row, column)
                        Try
                            ' Reading Name on a cell with no name throws, which returns that cell
                            ' through the Catch. A named cell is skipped by moving down one row.
                            If cell.Name IsNot Nothing Then
                                row += 1
                                Continue Do
                            End If
                        Catch ex As Exception
                            Return cell
                        End Try
                        Return cell
                    End If
                Loop
            End If
        Loop
    End Function

    Public Function GetSlot(ByVal index As Short) As ComInteropHelpers
        Return _commandItems(index)
    End Function

    Public ReadOnly Property Config As XmlTableStore
        Get
            Return _config
        End Get
    End Property

    Public ReadOnly Property Options As ColumnMetadataImporter
        Get
            Return EventSource
        End Get
    End Property

    Public ReadOnly Property Book As Workbook
        Get
            Return _workbook
        End Get
    End Property

    Public Function GetCommandButton() As NetOffice.OfficeApi.CommandBarButton
        Return _commandButton
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function LoadValue(ByVal key As AppConstants.SettingKey2) As Object
        Dim value As Object = Nothing
        Dim text As String = Nothing
        Dim range As Range = Nothing
        ' The setting's text comes from the sheet cell addressed by Title, or else by Key. If
        ' neither address resolves, or the cell is empty so that CStr gives Nothing, entry.Tag is
        ' used instead.
        Dim entry As EntryRecord = _linkItems(key)

        Dim sheet As Worksheet = CType(_workbook.Worksheets(ExcelExportHelper.SheetName), Worksheet)

        ' Errors from an address that cannot be resolved are swallowed so that the next source can
        ' be tried.
        If entry.Title <> "" Then
            Try
                range = sheet.Range("" & entry.Title)
            Catch ex As Exception
            End Try
        End If
        If range Is Nothing Then
            Try
                range = sheet.Range(entry.Key)
            Catch ex As Exception
            End Try
        End If

        If range Is Nothing Then
            text = CStr(entry.Tag)
        Else
            text = CStr(range.Value)
            If text Is Nothing Then
                text = CStr(entry.Tag)
            End If
        End If

        ' Only the password and API key settings are decoded. Their first six characters choose
        ' between the Decryptor and the XOR scheme below.
        If key = AppConstants.SettingKey2.Password OrElse key = AppConstants.SettingKey2.ApiKey Then
            If text <> "" Then
                If StrComp(Left(text, 6), "", CompareMethod.Text) <> 0 Then
                    ' placeholder key codes
                    Dim decryptor As New Decryptor(Codec.FromCharCodes(New Object() {0, 0, 0, 0, 0, 0, 0, 0, 0}))
                    Try
                        text = decryptor.Decrypt(text)
                    Catch ex As Exception
                        ' Decryption failures reach the caller as an ApplicationException, with
                        ' the original exception kept as its inner exception.
                        Throw New ApplicationException("", ex)
                    End Try
                Else
                    ' Strips the six-character prefix and Base64-decodes the rest. Each byte is
                    ' XORed with the key text, doubled until it is at least as long as the data
                    ' and then cut to the data length. For example, 10 data bytes and a
                    ' 9-character key give an 18-character key, whose bytes are cut to 10.
                    text = Right(text, Len(text) - 6)
                    Dim bytes As Byte() = Convert.FromBase64String(text)
                    ' placeholder key codes
                    Dim keyText As String = Codec.FromCharCodes(New Object() {0, 0, 0, 0, 0, 0, 0, 0, 0})
                    Do While keyText.Length < bytes.Length
                        keyText = keyText & keyText
                    Loop
                    Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(keyText)
                    ReDim Preserve keyBytes(bytes.Length - 1)
                    For i As Integer = 0 To keyBytes.Length - 1
                        bytes(i) = bytes(i) Xor keyBytes(i)
                    Next
                    text = Encoding.UTF8.GetString(bytes)
                End If
            End If
        End If

        Try
            ' entry.Flags chooses the conversion. Short, Integer and Long settings all become
            ' Long, and non-numeric text for them falls back to entry.Tag. Any conversion that
            ' throws, such as CBool on text that is not a Boolean, also returns entry.Tag.
            Select Case entry.Flags
                Case VariantType.Short, VariantType.Integer, VariantType.Long
                    If IsNumeric(text) Then
                        value = CLng(text)
                    Else
                        value = entry.Tag
                    End If
                Case VariantType.String
                    value = text
                Case VariantType.Boolean
                    value = CBool(text)
                Case Else
                    value = text
            End Select
        Catch ex As Exception
            value = entry.Tag
        End Try
        Return value
    End Function
End Class
