' Turns shapes on selected worksheets of _workbook into hyperlinks that point at a hidden workbook
' name, strips hyperlinks and macro assignments from matching shapes, and finds the cell below a
' sheet's used range. Both shape routines pick sheets the same way: a CaseInsensitivePredicate
' gets each sheet name as its Value, and its IsMatch is passed to Array.FindIndex over
' _excludedNames2. Both also need Me(False) to be true, set it when it is not, and record a
' setting with SaveValue once every sheet is done. Option Compare Text makes each string =
' comparison here ignore case.
Option Compare Text

Imports ExcelDna.Integration
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32.TaskScheduler
Imports NetOffice.ExcelApi.Enums
Imports System.Collections.ObjectModel

Partial Friend Class CaseInsensitiveMatchers

    Private Sub ConvertShapesToHyperlinks()
        Dim targetSheet As NetOffice.ExcelApi.Worksheet = Nothing
        Dim sheetMatcher As CaseInsensitivePredicate = Nothing
        Dim shapePrefix As String = Nothing
        Dim linkName As String = "Order"

        ' Three settings gate the conversion, and it stops as soon as any of them equals the
        ' literal.
        If LoadValue(AppConstants.SettingKey2.HyperlinkStatus) = "" Then
            Return
        End If
        If LoadValue(AppConstants.SettingKey2.RunMode) = "" Then
            Return
        End If
        If LoadValue(AppConstants.SettingKey2.ViewMode) = "" Then
            Return
        End If

        Dim hyperlink As NetOffice.ExcelApi.Hyperlink
        Dim shapeLink As NetOffice.ExcelApi.Hyperlink
        Dim screenTip As String
        Try
            ' If the shape already carries a shape-type hyperlink whose SubAddress equals
            ' linkName, ignoring case, there is nothing to do. A failure here stops the routine
            ' only when the ErrorHandling setting equals the literal, and otherwise the conversion
            ' goes ahead.
            hyperlink = DirectCast(_workbook.Worksheets(""), NetOffice.ExcelApi.Worksheet).Shapes("").Hyperlink
            If hyperlink.Type = NetOffice.OfficeApi.Enums.MsoHyperlinkType.msoHyperlinkShape Then
                If StrComp(hyperlink.SubAddress, linkName, CompareMethod.Text) = 0 Then
                    Return
                End If
            End If
        Catch ex As Exception
            If LoadValue(AppConstants.SettingKey2.ErrorHandling) = "" Then
                Return
            End If
        End Try

        ' The flag is set and then read back, and the routine throws if it still reads false.
        If Not Me(False) Then
            Me(False) = True
        End If
        If Not Me(False) Then
            Throw New Exception("$39kECt8JROYltqb8vCrpr76o6ivx*Nu2cyMlOaO*JncR6u02HI8SE0pmO2JSiGbEZ0vBldpwx7lyKnDrfgqb3ZJ8nYF6jIEG62qYL+")
        End If

        Dim linkNameItem As NetOffice.ExcelApi.Name = Nothing
        Try
            Try
                ' A failed lookup is swallowed, so a missing name falls through and gets created
                ' below as a hidden name over a range.
                linkNameItem = _workbook.Names.Item(linkName)
            Catch ex As Exception
            End Try

            If linkNameItem Is Nothing Then
                targetSheet = DirectCast(_workbook.Worksheets(""), NetOffice.ExcelApi.Worksheet)
                linkNameItem = _workbook.Names.Add(linkName, targetSheet.Range(""))
                linkNameItem.Visible = False
            End If
        Catch ex As Exception
            Throw New Exception("Error While Adding Hyperlink", ex)
        End Try

        Try
            For Each sheet As NetOffice.ExcelApi.Worksheet In _workbook.Worksheets
                sheetMatcher = New CaseInsensitivePredicate(sheetMatcher)
                sheetMatcher.Value = sheet.Name
                ' FindIndex returns -1 when no entry of _excludedNames2 matches the sheet name, so
                ' only sheets on that list are processed.
                If Array.FindIndex(_excludedNames2, New Predicate(Of String)(AddressOf sheetMatcher.IsMatch)) = -1 Then
                    Continue For
                End If

                Dim hyperlinks As NetOffice.ExcelApi.Hyperlinks = sheet.Hyperlinks
                For Each shape As NetOffice.ExcelApi.Shape In sheet.Shapes
                    shapeLink = Nothing
                    ' With Option Compare Text the prefix test ignores case anyway. A name shorter
                    ' than six characters gives a shorter prefix.
                    shapePrefix = LCase(Left(shape.Name, 6))
                    If shapePrefix = "" OrElse shapePrefix = "" Then

                        Try
                            ' A shape whose Hyperlink property throws is skipped before anything
                            ' on it changes.
                            shapeLink = shape.Hyperlink
                        Catch ex As Exception
                            Continue For
                        End Try

                        ' The old link is deleted before a new one is added, so each converted
                        ' shape ends up with exactly one link.
                        shapeLink.Delete()

                        screenTip = ""
                        Try
                            ' The screen tip is looked up by the full shape name first and then by
                            ' its six-character prefix. A failed lookup leaves the tip empty.
                            If _excludedNames.Contains(shape.Name) Then
                                screenTip = CStr(_excludedNames(shape.Name))
                            ElseIf _excludedNames.Contains(Left(shape.Name, 6)) Then
                                screenTip = CStr(_excludedNames(Left(shape.Name, 6)))
                            End If
                        Catch ex As Exception
                        End Try

                        If screenTip = "" Then
                            Try
                                ' If no tip was found and the shape is an ActiveX control, the
                                ' control's Text is used instead.
                                If shape.Type = NetOffice.OfficeApi.Enums.MsoShapeType.msoOLEControlObject Then
                                    screenTip = CStr(shape.OLEFormat.[Object].Text)
                                End If
                            Catch ex As Exception
                            End Try
                        End If

                        shapeLink = DirectCast(hyperlinks.Add(shape, "", linkName, screenTip), NetOffice.ExcelApi.Hyperlink)
                    End If
                Next
                hyperlinks = Nothing
            Next
            ' The version is written only after every sheet has been processed without an
            ' exception.
            SaveValue(AppConstants.SettingKey2.HyperlinkVersion, "$zj1")

        Catch ex As Exception
            ' Only the message carries over, and the caught exception is not attached as the inner
            ' one.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub AssignShapeMacros()
        Dim sheetPredicate As CaseInsensitivePredicate = Nothing
        Dim shapeName As String = Nothing
        Dim shapeIndex As Integer
        Dim shape As NetOffice.ExcelApi.Shape = Nothing
        ' One predicate is reused for every sheet, and only its Value changes between sheets.
        sheetPredicate = New CaseInsensitivePredicate(sheetPredicate)

        If LoadValue(AppConstants.SettingKey2.MacroMode) = "" Then
            Return
        End If

        If Not Me(False) Then
            Me(False) = True
        End If
        If Not Me(False) Then
            Throw New Exception("$4Tw2vQ5SNVLBE6VLAcp7nJGyA4s96*G8C")
        End If

        Try
            For Each sheet As NetOffice.ExcelApi.Worksheet In _workbook.Worksheets
                sheetPredicate.Value = sheet.Name
                If Array.FindIndex(_excludedNames2, New Predicate(Of String)(AddressOf sheetPredicate.IsMatch)) = -1 Then
                    Continue For
                End If

                ' Shapes is 1-based, and this loop walks it from the last shape to the first.
                For shapeIndex = sheet.Shapes.Count To 1 Step -1
                    shape = sheet.Shapes(shapeIndex)
                    shapeName = shape.Name
                    ' For example, "ORDER_btn" matches because its first five characters equal
                    ' "Order" when case is ignored.
                    If StrComp(Left(shapeName, 5), "Order", CompareMethod.Text) = 0 OrElse StrComp(Left(shapeName, 6), "", CompareMethod.Text) = 0 Then
                        Try
                            ' Deleting the link on a shape that has none throws, and that error is
                            ' swallowed so OnAction is still cleared.
                            shape.Hyperlink.Delete()
                        Catch ex As Exception
                        End Try
                        shape.OnAction = ""
                    End If
                Next
            Next
            SaveValue(AppConstants.SettingKey2.MacroStatus, "{!*bT.ar*I72vMP07$7}2sj")

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Function GetNextRowCell(ByVal sheet As NetOffice.ExcelApi.Worksheet) As NetOffice.ExcelApi.Range
        Dim usedRange As NetOffice.ExcelApi.Range
        Try
            usedRange = sheet.UsedRange
        Catch ex As Exception
            Throw New Exception("&F2!" & sheet.Name & "1N}")
        End Try
        ' The result is the column A cell two rows below the used range. For example, a used range
        ' starting at row 3 with 5 rows covers rows 3 to 7, and 3 + 5 + 1 gives row 9, so row 8
        ' stays empty.
        Return sheet.Cells(usedRange.Row + usedRange.Rows.Count + 1, 1)
    End Function

End Class
