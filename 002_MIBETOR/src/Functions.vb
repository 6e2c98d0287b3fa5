' Excel-DNA entry points that forward command strings to a queue and place picture files over
' worksheet cells. ExecImeCommand takes a command from its argument or from Application.Caller and
' passes it to WorkbookRegistry.QueueNamedMacro only when it matches an accepted prefix or the
' client or server name. DisplayImage is a worksheet function: it finds the workbook and sheet
' named by its target reference, deletes a shape anchored at the target cell, then adds the
' picture sized to that cell's merge area. Both entry points return at once unless
' AppModule.MainForm is set and ExcelExportHelper is initialized.
Option Compare Text
Imports ExcelDna.Integration
Imports NetOffice.ExcelApi
Imports NetOffice.OfficeApi.Enums
Imports System.IO

Public Module Functions

    ''' <summary>
    ''' With no argument the command is the object that invoked the macro, as reported by
    ''' Application.Caller and converted to a string.
    ''' </summary>
    <ExcelCommand(Name:="ExecImeCommand")>
    Public Sub ExecImeCommand(Optional sCmd As String = "")
        Dim sCommand As String
        Dim sPrefix As String

        If AppModule.MainForm IsNot Nothing Then
        Else : Exit Sub
        End If

        If ExcelExportHelper.IsInitialized Then
        Else : Exit Sub
        End If

        Try
            If sCmd = "" Then
                sCommand = CStr(ExcelExportHelper.ExcelApplication.Caller)
            Else
                sCommand = sCmd
            End If

            ' Left returns the whole string when it is shorter than six characters, so short
            ' commands compare as they are.
            sPrefix = Left(sCommand, 6)

            If StrComp(sPrefix, "msg://", CompareMethod.Text) = 0 OrElse
               StrComp(sPrefix, "", CompareMethod.Text) = 0 OrElse
               StrComp(sCommand, AppModule.ClientName, CompareMethod.Text) = 0 OrElse
               StrComp(sCommand, AppModule.ServerName, CompareMethod.Text) = 0 Then
                ' The command is queued rather than run here.
                WorkbookRegistry.QueueNamedMacro(sCommand, 0, 0, IntPtr.Zero)
            End If
        Catch ex As Exception
            ' The formatted message is discarded, so no exception reaches Excel from this macro.
            AppModule.FormatErrorMessage(0, ex, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Both arguments allow references, so they can arrive as ExcelReference instead of values; the
    ''' type checks below depend on that.
    ''' </summary>
    <ExcelFunction(
         Category:="Information",
         Description:="Display image at the specified cell address",
         Name:="DisplayImage")>
    Public Function DisplayImage(<ExcelArgument(
                                     Name:="PictureFile",
                                     Description:="Full path to a picture file",
                                     AllowReference:=True)> PictureFile As Object,
          <ExcelArgument(
              Name:="TargetRange",
              Description:="Address of cell",
              AllowReference:=True)> TargetRange As Object
                                 ) As String

        If AppModule.MainForm IsNot Nothing Then
        Else
            DisplayImage = ""
            Exit Function
        End If

        If ExcelExportHelper.IsInitialized Then
        Else
            DisplayImage = ""
            Exit Function
        End If

        ' Returning early while the Insert Function dialog is open keeps argument editing from
        ' deleting or adding shapes.
        If ExcelDnaUtil.IsInFunctionWizard() Then
            DisplayImage = ""
            Exit Function
        End If

        Dim xistr As String = ""
        Dim xTarget As ExcelReference = Nothing
        Dim wb As Workbook = Nothing
        Dim mySheet As Worksheet = Nothing
        Dim xCell As Range = Nothing
        Dim img As Shape = Nothing
        Dim imgTopLeft As Range = Nothing
        Dim xShapes As Shapes = Nothing
        Dim imgTarget As Range = Nothing
        Dim cmdAddress As String = ""
        Dim myFile As String
        Dim strFolder As String
        Dim mycmdSheetName As String
        Dim lngCharNo As Integer
        Dim xApp As NetOffice.ExcelApi.Application = Nothing
        Dim myShapeCount As Integer
        Dim myIndex As Integer

        Dim sError As String = ""

        Try
            xistr = ""

            If PictureFile.GetType() Is GetType(ExcelReference) Then
                myFile = CallByName(PictureFile, "", CallType.Get).ToString()
            Else
                myFile = PictureFile.ToString()
            End If

            myFile = myFile.Trim()

            If StrComp(Left(myFile, 4), "", CompareMethod.Text) <> 0 Then
                ' A missing file is only recorded here; the shape at the target cell is still
                ' deleted before the error is returned below.
                If My.Computer.FileSystem.FileExists(myFile) Then
                Else
                    sError = xistr & "" & myFile
                End If
            Else
                sError = xistr & ""
            End If

            If sError = "" Then
                xistr = ""
                If TargetRange.GetType() Is GetType(ExcelReference) Then
                Else
                    sError = xistr & ""
                End If
            End If

            ' A non-reference target returns the collected text before any COM wrapper is created.
            If TargetRange.GetType() IsNot GetType(ExcelReference) Then
                DisplayImage = sError
                Exit Function
            End If

            xTarget = CType(TargetRange, ExcelReference)

            xApp = New NetOffice.ExcelApi.Application(Nothing, ExcelDnaUtil.Application)

            ' xlSheetNm gives text like "[Book1.xlsx]Sheet1": the last "]" is at 12, so the
            ' workbook name is "Book1.xlsx" and the sheet name is "Sheet1".
            Dim cmdSheetName As String = CStr(XlCall.Excel(XlCall.xlSheetNm, xTarget))
            lngCharNo = InStrRev(cmdSheetName, "]", -1, CompareMethod.Text)
            strFolder = Mid(Left(cmdSheetName, lngCharNo - 1), 2)
            mycmdSheetName = Mid(cmdSheetName, lngCharNo + 1)
            strFolder = Replace(strFolder, "", "", 1, -1, CompareMethod.Text)

            mycmdSheetName = Replace(mycmdSheetName, "", "", 1, -1, CompareMethod.Text)

            ' Names compare without case and the first match wins.
            For Each xBook As Workbook In xApp.Workbooks
                If StrComp(xBook.Name, strFolder, CompareMethod.Text) = 0 Then
                    wb = xBook
                    Exit For
                End If
            Next

            If wb Is Nothing Then
                DisplayImage = xistr & "Workbook not found"
                Exit Function
            End If

            For Each xSheet As Worksheet In wb.Worksheets
                If StrComp(xSheet.Name, mycmdSheetName, CompareMethod.Text) = 0 Then
                    mySheet = xSheet
                    Exit For
                End If
            Next

            If mySheet Is Nothing Then
                DisplayImage = xistr & "Worksheet not found"
                Exit Function
            End If

            ' ExcelReference rows and columns count from zero while Cells counts from one; only
            ' the top-left cell of a larger reference is used.
            xCell = mySheet.Cells(xTarget.RowFirst + 1, xTarget.ColumnFirst + 1)

            If xCell Is Nothing Then
                DisplayImage = xistr & ""
                Exit Function
            End If

            xistr = ""
            cmdAddress = xCell.Address

            img = Nothing
            xShapes = mySheet.Shapes

            ' Any shape type anchored at the cell can be removed, and only the first match;
            ' leaving the loop after Delete also avoids indexes that shifted.
            If xShapes IsNot Nothing Then
                myShapeCount = xShapes.Count

                For myIndex = 1 To myShapeCount
                    img = xShapes(myIndex)
                    imgTopLeft = img.TopLeftCell
                    If StrComp(cmdAddress, imgTopLeft.Address, CompareMethod.Text) = 0 Then
                        img.Delete()
                        Exit For
                    End If
                Next myIndex
            End If

            If sError <> "" Then
                DisplayImage = sError
                Exit Function
            End If

            ' For a cell that is not merged, MergeArea is the cell itself.
            imgTarget = xCell.MergeArea

            Dim newImg As Shape = Nothing
            Try
                ' The picture is embedded, not linked, and inset one point per side: a cell at
                ' Left 48, Width 64 gives Left 49, Width 62.
                newImg = xShapes.AddPicture(myFile, MsoTriState.msoFalse, MsoTriState.msoTrue, CSng(imgTarget.Left + 1.0), CSng(imgTarget.Top + 1.0), CSng(imgTarget.Width - 2.0), CSng(imgTarget.Height - 2.0))
            Catch exPicture As Exception
                DisplayImage = xistr & exPicture.Message
                Exit Function
            End Try

            If newImg Is Nothing Then
                DisplayImage = xistr & ""
                Exit Function
            End If

            ' For C:\pics\logo.png the name ends with "logo".
            newImg.Name = "" & Path.GetFileNameWithoutExtension(myFile)
            DisplayImage = ""

        Catch ex As Exception
            ' Unexpected errors come back as the cell's text instead of an Excel error value.
            DisplayImage = AppModule.FormatErrorMessage(0, ex, xistr, True)
        Finally
            ' Finally also runs on every Exit Function above, so the wrapper is disposed on each
            ' path after it is created.
            If xApp IsNot Nothing Then
                xApp.Dispose()
            End If
        End Try

    End Function

End Module
