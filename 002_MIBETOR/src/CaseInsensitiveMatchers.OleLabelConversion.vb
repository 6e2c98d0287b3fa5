' Replaces ActiveX label and text box controls on selected worksheets with drawn label shapes at
' the same position and size, then runs two small setting-driven routines that seed period values
' and remove stale shapes. Each routine reads stored values through LoadValue, records progress
' through SaveValue, and works on the shared _workbook. Option Compare Text makes every = and <>
' string comparison here case-insensitive, so a stored "n" counts as "N".
Option Compare Text

Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports Excel = NetOffice.ExcelApi

Partial Friend Class CaseInsensitiveMatchers

    ''' <summary>
    ''' For each matching control, a shape is created, styled and captioned, then the control is
    ''' deleted and the shape takes its name. The first failure stops the whole run, and shapes
    ''' already converted stay in place.
    ''' </summary>
    Private Sub ConvertOleLabels()
        Dim oleObject As Excel.OLEObject
        Dim labelPrefix As String
        Dim objectName As String
        Dim mode As String
        Dim saveNeeded As Boolean
        ' Each sheet gets a new matcher built from the previous one. The first one is built from
        ' Nothing.
        Dim match As CaseInsensitiveMatch = Nothing
        Dim caption As String = Nothing
        Dim shape As Excel.Shape
        Dim progId As String
        Dim isLabel As Boolean
        Const textBoxPrefix As String = "THNGH"

        labelPrefix = "WUbEEB"
        saveNeeded = False
        mode = CStr(LoadValue(AppConstants.SettingKey2.LabelConversionMode))
        ' A blank mode leaves every setting and sheet untouched.
        If mode = "" Then
            Exit Sub
        End If

        ' Mode "N" only writes the reset setting. No sheet is visited, and LabelConversionState is
        ' not written.
        If mode = "N" Then
            Try
                SaveValue(AppConstants.SettingKey2.LabelConversionReset, "N")
            Catch ex As Exception
                Throw New Exception(AppModule.FormatErrorMessage(_activeIndex, ex, "", True))
            End Try
        Else
            For Each sheet As Excel.Worksheet In _workbook.Worksheets
                match = New CaseInsensitiveMatch(match)
                match.Value = sheet.Name
                ' FindIndex returns -1 when no entry in _excludedNames2 matches the sheet name
                ' through match.IsMatch. Only sheets with a matching entry go on to conversion.
                If Array.FindIndex(_excludedNames2, New Predicate(Of String)(AddressOf match.IsMatch)) = -1 Then
                    Continue For
                End If

                For Each oleObject In CType(sheet.OLEObjects(), IEnumerable)
                    objectName = oleObject.Name
                    ' Only objects whose first six characters equal one of two prefixes, compared
                    ' without regard to case, are converted.
                    If StrComp(Left(objectName, 6), "", CompareMethod.Text) <> 0 AndAlso StrComp(Left(objectName, 6), "PRS / ", CompareMethod.Text) <> 0 Then
                        Continue For
                    End If

                    ' If progID cannot be read, the whole conversion stops with a message built
                    ' around the default caption.
                    Try
                        progId = oleObject.progID
                    Catch ex As Exception
                        Throw New Exception("" & AppModule.DefaultCaption & "")
                    End Try

                    ' An object is treated as a label when its progId starts with labelPrefix and
                    ' as a text box when it starts with textBoxPrefix. Objects that match neither
                    ' prefix are skipped.
                    isLabel = StrComp(Left(progId, Len(labelPrefix)), labelPrefix, CompareMethod.Text) = 0
                    If StrComp(Left(progId, Len(textBoxPrefix)), textBoxPrefix, CompareMethod.Text) <> 0 AndAlso Not isLabel Then
                        Continue For
                    End If

                    ' Labels start with an empty caption. Text boxes take the current Value of
                    ' their underlying control.
                    caption = ""
                    If Not isLabel Then
                        caption = CStr(oleObject.UnderlyingObject.Object.Value)
                    End If

                    Try
                        shape = Nothing
                        shape = sheet.Shapes.AddLabel(MsoTextOrientation.msoTextOrientationHorizontal, CSng(oleObject.Left), CSng(oleObject.Top), CSng(oleObject.Width), CSng(oleObject.Height))
                        Try
                            ' Placement is set by late binding, and any failure is ignored so that
                            ' conversion continues.
                            CallByName(shape.OLEFormat.Object, "Placement", CallType.Set, False)
                        Catch ex As Exception
                        End Try

                        ' For text boxes with certain names, the caption is cleared when the new
                        ' shape is narrower than 79.2.
                        If Not isLabel Then
                            If StrComp(objectName, "", CompareMethod.Text) = 0 Then
                                If shape.Width < 79.2F Then
                                    caption = ""
                                End If
                            ElseIf StrComp(objectName, "", CompareMethod.Text) = 0 Then
                                If shape.Width < 79.2F Then
                                    caption = ""
                                End If
                            ElseIf StrComp(objectName, "", CompareMethod.Text) = 0 Then
                                If shape.Width < 79.2F Then
                                    caption = ""
                                End If
                            ElseIf StrComp(objectName, "", CompareMethod.Text) = 0 Then
                                If shape.Width < 79.2F Then
                                    caption = ""
                                End If
                            End If
                        End If

                        ' AppModule.TimeoutSeconds chooses the styling path. With a value of 10,
                        ' the shape gets explicit fill, line and font settings. With 12 or more,
                        ' it gets a preset shape style, and the font is copied from the original
                        ' control.
                        If AppModule.TimeoutSeconds < 12 Then
                            If isLabel Then
                                shape.Fill.ForeColor.SchemeColor = 9
                                shape.Fill.Visible = MsoTriState.msoTrue
                                shape.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                                shape.Line.Style = MsoLineStyle.msoLineSingle
                                shape.Line.ForeColor.SchemeColor = 8
                                shape.Line.BackColor.RGB = RGB(0, 0, 0)
                                ' The size is applied again after styling, so the shape ends with
                                ' the control's width and height.
                                shape.Width = CSng(oleObject.Width)
                                shape.Height = CSng(oleObject.Height)
                            Else
                                shape.TextFrame.VerticalAlignment = XlVAlign.xlVAlignCenter
                                shape.TextFrame.HorizontalAlignment = XlHAlign.xlHAlignLeft
                                Dim textBox As Excel.TextBox = CType(shape.OLEFormat.Object, Excel.TextBox)
                                textBox.VerticalAlignment = -4108
                                textBox.HorizontalAlignment = -4108
                                Dim font As Excel.Font = textBox.Font
                                font.Name = "Arial"
                                font.Size = 11
                                shape.Fill.ForeColor.SchemeColor = 9
                                shape.Fill.Visible = MsoTriState.msoTrue
                                shape.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                                shape.Line.Style = MsoLineStyle.msoLineSingle
                                shape.Line.ForeColor.SchemeColor = 8
                                shape.Line.BackColor.RGB = RGB(0, 0, 0)
                                shape.TextFrame.Characters().Text = caption
                                shape.Width = CSng(oleObject.Width)
                                shape.Height = CSng(oleObject.Height)
                            End If
                        Else
                            If isLabel Then
                                shape.ShapeStyle = MsoShapeStyleIndex.msoShapeStylePreset1
                            Else
                                shape.ShapeStyle = MsoShapeStyleIndex.msoShapeStylePreset2
                                ' The font is read from the original control here, so these reads
                                ' must come before oleObject.Delete further down.
                                shape.TextFrame2.TextRange.Font.Name = CStr(oleObject.UnderlyingObject.Object.Font.Name)
                                shape.TextFrame2.TextRange.Font.Size = CSng(oleObject.UnderlyingObject.Object.Font.Size)
                                shape.TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                                shape.TextFrame2.TextRange.ParagraphFormat.Alignment = MsoParagraphAlignment.msoAlignCenter
                                shape.TextFrame2.TextRange.Characters.Text = caption
                            End If
                        End If

                        ' The original is removed only after its replacement is fully styled.
                        ' saveNeeded then marks that the workbook changed.
                        oleObject.Delete()
                        shape.Name = objectName
                        saveNeeded = True
                    Catch ex As Exception
                        ' The error message includes the name of the object that failed.
                        Throw New Exception(AppModule.FormatErrorMessage(_activeIndex, ex, "" & objectName & "", True))
                    End Try
                Next
            Next

            ' The state is set to "A" after every sheet is processed, even when nothing was
            ' converted. The save prompt appears only if at least one control was replaced, and
            ' the workbook is saved only on Yes.
            SaveValue(AppConstants.SettingKey2.LabelConversionState, "A")
            If saveNeeded Then
                If AppModule.ShowMessage("OChYADYSJQsjFQBc", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
                    _workbook.Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unless PeriodMode is "N", this writes "1" to two settings and sets PeriodModeApplied to "N".
    ''' PeriodModeApplied is not checked here, so each call repeats these writes.
    ''' </summary>
    Private Sub InitializePeriodSettings()
        If Not (LoadValue(AppConstants.SettingKey2.PeriodMode) = "N") Then
            SaveValue(AppConstants.SettingKey2.RFOPTIONS3, CStr(1))
            SaveValue(AppConstants.SettingKey2.PeriodStart, CStr(1))
            SaveValue(AppConstants.SettingKey2.PeriodModeApplied, "N")
        End If
    End Sub

    Private Sub CleanupShapes()
        Dim state As String = Nothing

        ' Cleanup runs only when CleanupMode is not "RFOPTIONS5" and CleanupState is "A" or blank.
        ' For example, a state of "B" skips it.
        If CStr(LoadValue(AppConstants.SettingKey2.CleanupMode)) <> "RFOPTIONS5" Then
            state = CStr(LoadValue(AppConstants.SettingKey2.CleanupState))
            If state = "A" OrElse state = "" Then
                Try
                    RemoveStaleShapes(_workbook)
                    SaveValue(AppConstants.SettingKey2.CleanupDone, "N")
                Catch ex As Exception
                    ' A failure is rethrown with an empty message, and the original exception is
                    ' kept as the inner exception.
                    Throw New Exception("", ex)
                End Try
            End If
        End If
    End Sub

End Class
