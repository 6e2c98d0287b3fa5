' Lets the user pick an image file and places it on the worksheet as the shape named "Picture 1".
' If no shape has that name, the user must first confirm with Yes, and then the file is inserted
' as a new picture and renamed. If the shape exists, its image is replaced: in place through its
' OLE object, or by deleting a rectangle and inserting the picture at the same position and size.
' Before the sheet changes, the first entry of the cached report configuration for _cacheKey is
' set to 1 when it was False.
Imports NetOffice.ExcelApi
Imports NetOffice.OfficeApi.Enums

Partial Friend Class ComInteropHelpers


    Sub ImportPicture()

        ' The dialog is disposed at End Using, which also covers every early Exit Sub below.
        Using op As New OpenFileDialog
        Dim filter As String = "All pictures|*.gif;*.png;*.jpg;*.img;*.bmp" ' Filter files by extension
        Dim fileName As String
        Dim pictName As String
        op.AddExtension = True
        op.CheckFileExists = True
        op.CheckPathExists = True
        op.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
        op.Filter = filter
        op.Multiselect = False
        op.Title = ""

        ' Read once before any change and later compared with False, so only a false-equivalent
        ' value is overwritten with 1.
        Dim work = ExcelExportHelper.ReportConfigs(_cacheKey)(0)

        Dim shp As Shape = Nothing
        ' Shapes("Picture 1") throws when no shape has that name; the empty Catch leaves shp as
        ' Nothing, which selects the insert branch.
        Try
            shp = _worksheet.Shapes("Picture 1")
        Catch ex As Exception
        End Try

        If shp Is Nothing Then
            If AppModule.ShowMessage("Есть ли в выделенной области изображение в ячейке?", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.No Then
                Exit Sub
            Else
                If op.ShowDialog() = DialogResult.OK Then
                    fileName = op.FileName
                    If My.Computer.FileSystem.FileExists(fileName) = False Then Exit Sub
                Else
                    Exit Sub
                End If
            End If

            Try
                If work = False Then
                    ExcelExportHelper.ReportConfigs(_cacheKey)(0) = 1
                End If
                ' The inserted picture's name is fetched so its shape can be found and renamed,
                ' and the next call then takes the replace branch.
                pictName = CStr(_worksheet.Pictures.Insert(fileName).Name)
                shp = _worksheet.Shapes(pictName)
                shp.Name = "Picture 1"
            Catch ex As Exception
                AppModule.FormatErrorMessage(SessionId, ex, "", False)
                Exit Sub
            End Try
        Else
            If op.ShowDialog() = DialogResult.OK Then
                fileName = op.FileName
                If My.Computer.FileSystem.FileExists(fileName) = False Then Exit Sub
            Else
                Exit Sub
            End If

            Try
                If work = False Then
                    ExcelExportHelper.ReportConfigs(_cacheKey)(0) = 1
                End If

                ' For a type code of -2, the shape keeps its place and only the Picture of its
                ' underlying OLE object is swapped; Using releases the image file afterwards.
                If CInt(shp.AutoShapeType) = -2 Then
                    Using img As Image = Image.FromFile(fileName)
                        CType(shp.OLEFormat.Object, OLEObject).UnderlyingObject.Object.Picture = PictureDispConverter.ToPictureDisp(img)
                    End Using
                ElseIf shp.AutoShapeType <> MsoAutoShapeType.msoShapeRectangle Then
                    ' Any type other than a rectangle stops here with a message showing its
                    ' numeric type code.
                    AppModule.ShowMessage(CStr(CInt(shp.AutoShapeType)) & " не является картинкой 2 " & AppModule.DefaultCaption, vbOKOnly + vbExclamation + vbSystemModal, AppModule.DefaultCaption)
                    Exit Sub
                Else
                    With CType(_worksheet.Pictures, Pictures)
                        ' Position and size are saved before Delete; CInt rounds the point values,
                        ' so 10.6 becomes 11.
                        Dim pictLeft As Integer = CInt(shp.Left)
                        Dim pictTop As Integer = CInt(shp.Top)
                        Dim pictWidth As Integer = CInt(shp.Width)
                        Dim pictHeight As Integer = CInt(shp.Height)
                        shp.Delete()
                        Dim pct As Picture = .Insert(fileName)
                        pct.Name = "Picture 1"
                        pct.Left = pictLeft
                        pct.Top = pictTop
                        pct.Width = pictWidth
                        pct.Height = pictHeight
                    End With
                End If

            Catch ex As Exception
                AppModule.FormatErrorMessage(SessionId, ex, "", False)
                Exit Sub
            End Try
        End If

        AppModule.ShowMessage(ErrorTitle, MsgBoxStyle.Information, AppModule.DefaultCaption)
        End Using
    End Sub

End Class
