' Turns a prepared worksheet into a PNG, XLSX or PDF file in the temp folder, mails it as an
' attachment, and then stamps the source data row with the send time and outcome.
' ExportSheetReport picks a kind and a file name from the row's table. For the image format it
' calls CaptureSheetImage, which uses GetExpandedRange, the DPI helpers and SaveImageToFile, and
' it closes the worksheet's workbook once the export is done. ProcessDataRow is a separate mailing
' path: it first checks the mail settings through BuildReportSuffix, then reports problems through
' a log writer and a ByRef abort flag. Both send paths build the subject and body from a template
' file under AppModule.RetryLabel, writing a built-in default when that file is missing.
Option Compare Text

Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums

Module ReportExporter

    ''' <summary>
    ''' Exports and mails one report. p空 marks a report not tied to a detail row: it uses the fixed
    ''' name 報告, number 0, no CC and no row update. Failures in the export, template, mail and
    ''' row-update steps are shown to the user and end the sub. The table-name check and the field
    ''' reads before the first Try can still raise to the caller. 値 is only handed on to
    ''' CaptureSheetImage.
    ''' </summary>
    Public Sub ExportSheetReport(値 As Integer, 宛先 As String, 取込 As ColumnMetadataImporter, t As Worksheet, 行 As TypedDataRow,
                p空 As Boolean)

        Dim 出力先 As String = Nothing
        Dim 出力形式 As String = Nothing
        Dim 結果 As String = Nothing
        Dim ファイル名 As String = Nothing
        Dim 番号 As Decimal = 0
        Dim 種別 As AppConstants.ExportKind
        Dim 種別名 As String = Nothing
        Dim 本文ファイル As String = Nothing
        Dim 既定本文 As String = Nothing
        Dim 異常文 As String = Nothing
        Dim 置換辞書 As Dictionary(Of String, String)
        Dim 件名 As String
        Dim 番号文字 As String
        Dim 写し As String
        Dim 本文 As String
        Dim 一時フォルダ As String = My.Computer.FileSystem.SpecialDirectories.Temp

        '対象の判定
        If p空 Then
            種別 = AppConstants.ExportKind.Evaluation
        ElseIf StrComp(行.Table.TableName, "明細A", CompareMethod.Text) = 0 Then
            種別 = AppConstants.ExportKind.Evaluation
        ElseIf StrComp(行.Table.TableName, "明細B", CompareMethod.Text) <> 0 Then
            ' Rows from 明細B pass through this whole If untouched, so 種別 stays at its zero default.
            ' The later 種別 = 0 tests rely on this to select the detail-row handling.
            If StrComp(行.Table.TableName, "原明細", CompareMethod.Text) = 0 Then
                種別 = AppConstants.ExportKind.Reference
            Else
                ' Any other table name is rejected before anything is exported or sent.
                Throw New ApplicationException("対象外の明細です")
            End If
        End If

        ' Sets the file name, number, output format, kind label, template file name and default
        ' template text. The 種別 = 0 test is paired with the 明細B name check, so that branch matches
        ' only those rows. A p空 call never reads 行 here.
        If p空 Then
            'ファイル名用
            ファイル名 = "報告"
            番号 = 0
            出力形式 = CStr(AppModule.ActiveConfig(SettingKey.ReferenceOutputFormat))
            種別名 = "報告"
            本文ファイル = CStr(ExcelExportHelper.ErrorLabel)
            既定本文 = Resources2.TextResource03
        ElseIf 種別 = 0 AndAlso StrComp(行.Table.TableName, "明細B", CompareMethod.Text) = 0 Then
            'ファイル名用
            ファイル名 = CStr(行("登録名"))
            番号 = CDec(行("番号"))
            出力形式 = CStr(AppModule.ActiveConfig(SettingKey.OutputFormat))
            種別名 = "明細"
            本文ファイル = CStr(ExcelExportHelper.ErrorLabel)
            既定本文 = Resources2.TextResource03
        ElseIf 種別 = AppConstants.ExportKind.Reference Then
            'ファイル名用
            ファイル名 = CStr(行("QRコード"))
            出力形式 = CStr(AppModule.ActiveConfig(SettingKey.ReferenceOutputFormat))
            種別名 = "参考問題"
            本文ファイル = CStr(ExcelExportHelper.NullPlaceholder)
            既定本文 = Resources2.TextResource06
        Else
            'ファイル名用
            ファイル名 = CStr(行("搬送ID"))
            出力形式 = CStr(AppModule.ActiveConfig(SettingKey.EvaluationOutputFormat))
            種別名 = "評価対象問題"
            本文ファイル = CStr(ExcelExportHelper.DefaultSheetTitle)
            既定本文 = Resources2.TextResource05
        End If

        ' The export file is named after the chosen file name in the temp folder; for example, a
        ' 明細B row with 登録名 X and a format other than IMAGE or EXCEL produces X.pdf there.
        Try
            ' The temp path may lack a trailing separator, and without one the file name would be
            ' glued onto the folder name.
            If Right(一時フォルダ, 1) <> "\" Then
                一時フォルダ = 一時フォルダ & "\"
            End If

            ' Format values are matched case-insensitively. Anything other than IMAGE or EXCEL,
            ' including an empty setting, falls through to PDF.
            If StrComp(出力形式, "IMAGE", CompareMethod.Text) = 0 Then

                '処理中の表示
                AppModule.InvokeOnMainForm("【" & 種別名 & "】画像生成・・・")

                出力先 = 一時フォルダ & ファイル名 & ".png"
                ' The workbook is closed without saving once its copy exists, so t must not be
                ' used after this point.
                CaptureSheetImage(値, t, 出力先)
                t.Parent.Close(SaveChanges:=False)

            ElseIf StrComp(出力形式, "EXCEL", CompareMethod.Text) = 0 Then

                '処理中の表示
                AppModule.InvokeOnMainForm("【" & 種別名 & "】エクセル生成・・・")

                出力先 = 一時フォルダ & ファイル名 & ".xlsx"
                t.SaveAs(出力先)
                t.Parent.Close(SaveChanges:=False)

            Else

                '処理中の表示
                AppModule.InvokeOnMainForm("【" & 種別名 & "】ＰＤＦ生成・・・")

                出力先 = 一時フォルダ & ファイル名 & ".pdf"

                Try
                    t.ExportAsFixedFormat(XlFixedFormatType.xlTypePDF, 出力先, Nothing, False, Nothing, Nothing, Nothing, False)
                    t.Parent.Close(SaveChanges:=False)
                Catch ex As Exception
                    Dim 異常 As Exception = ex

                    ' With a nonzero AppModule.TimeoutSeconds the error is not handled here; it
                    ' goes to the outer Catch, which shows it and exits.
                    If AppModule.TimeoutSeconds <> 0 Then
                        Throw
                    End If

                    ' Only one level of wrapping is removed before the message is inspected.
                    If 異常.InnerException IsNot Nothing Then
                        異常 = 異常.InnerException
                    End If

                    ' Errors whose message does not mention PDF are rethrown to the outer Catch.
                    ' Only PDF-related errors get the Yes/No prompt.
                    If InStr(異常.Message, "PDF", CompareMethod.Text) = 0 Then
                        Throw 異常
                    End If

                    ' Answering Yes starts AsyncLauncher.StartProcessAsync("PDF") and blocks until
                    ' it finishes; any error from it is discarded.
                    If MsgBox(異常.Message & "で異常が発生", MsgBoxStyle.YesNo, AppModule.DefaultCaption) = MsgBoxResult.Yes Then
                        Try
                            AsyncLauncher.StartProcessAsync("PDF").Wait()
                        Catch ex2 As Exception
                        End Try
                    End If

                    ' After a PDF failure nothing is mailed and the row is left unchanged,
                    ' whatever the user answered.
                    Exit Sub
                End Try

            End If

        Catch ex As Exception
            ' The message joins the kind label, the error text and, when present, the inner error
            ' text after a full-width slash.
            AppModule.ShowMessage(CStr("【" & 種別名 & "】" & "で異常が発生：" & ex.Message &
                     If(ex.InnerException Is Nothing, "", "／" & ex.InnerException.Message)),
                     MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Exit Sub
        End Try

        '処理中の表示
        AppModule.InvokeOnMainForm("本文作成・・・")

        Try
            ' The template is created from the built-in default only when the file is absent, so
            ' an edited template on disk is kept. Its file name comes from ExcelExportHelper and
            ' depends on the kind.
            If Not My.Computer.FileSystem.FileExists(AppModule.RetryLabel & 本文ファイル) Then
                My.Computer.FileSystem.WriteAllText(AppModule.RetryLabel & 本文ファイル, 既定本文, False)
            End If
        Catch ex As Exception
            AppModule.ShowMessage("本文ファイルの作成に失敗", MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Exit Sub
        End Try

        置換辞書 = New Dictionary(Of String, String)
        写し = ""

        '処理中の表示
        AppModule.InvokeOnMainForm(CStr("送信中・・・" & 宛先 & IIf(写し <> "", "／" & 写し, "")))

        Try
            ' The sender is built from the mail settings on every call. Because the CC is read
            ' only later, the status line shown just before this never lists it.
            Dim _LL As New MailSender(CStr(AppModule.ActiveConfig(SettingKey.MailFrom)), CStr(AppModule.ActiveConfig(SettingKey.MailHost)),
                                      CInt(AppModule.ActiveConfig(SettingKey.MailPort)), CStr(AppModule.ActiveConfig(SettingKey.MailUser)),
                                      CStr(AppModule.ActiveConfig(SettingKey.MailPassword)), CBool(AppModule.ActiveConfig(SettingKey.MailUseSsl)),
                                      AppModule.RetryLabel, "")

            ' The subject template follows the kind: zero (明細B rows) uses the standard subject,
            ' Reference uses its own, and every other kind uses the evaluation subject.
            If 種別 = 0 Then
                件名 = CStr(AppModule.ActiveConfig(SettingKey.StandardSubject))
            ElseIf 種別 = AppConstants.ExportKind.Reference Then
                件名 = CStr(AppModule.ActiveConfig(SettingKey.ReferenceSubject))
            Else
                件名 = CStr(AppModule.ActiveConfig(SettingKey.EvaluationSubject))
            End If

            本文 = My.Computer.FileSystem.ReadAllText(AppModule.RetryLabel & 本文ファイル)

            ' Both {名前} and {番号} are replaced in the subject and body, every occurrence and with
            ' textual matching. For example, subject "{名前} No.{番号}" with 登録名 X and 番号 12 becomes
            ' "X No.12". Only the source of the number differs by kind: the 番号 decimal, the 参考番号
            ' column or the 評価番号 column.
            If 種別 = 0 Then
                番号文字 = CStr(番号)
                件名 = Replace(件名, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                件名 = Replace(件名, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
            ElseIf 種別 = AppConstants.ExportKind.Reference Then
                番号文字 = CStr(行("参考番号"))
                件名 = Replace(件名, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                件名 = Replace(件名, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
            Else
                番号文字 = CStr(行("評価番号"))
                件名 = Replace(件名, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                件名 = Replace(件名, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{名前}", ファイル名, 1, -1, CompareMethod.Text)
                本文 = Replace(本文, "{番号}", 番号文字, 1, -1, CompareMethod.Text)
            End If

            置換辞書.Add("件名", 件名)
            置換辞書.Add("本文", 本文)

            結果 = ""

            ' Report-only calls (p空) are sent without a CC; all others copy the configured CC
            ' address.
            If Not p空 Then
                写し = CStr(AppModule.ActiveConfig(SettingKey.MailCc))
            End If

            ' The single attachment is the file exported above. The final subject and body also
            ' travel in the dictionary under 件名 and 本文.
            _LL.Send("報告", 置換辞書, 宛先, 写し, New String() {出力先}, 件名, CBool(AppModule.ActiveConfig(SettingKey.MailIsHtml)))

            結果 = ""

        Catch ex As Exception
            ' A send failure is shown here and kept in 結果, so both the status line and the row
            ' record it; processing still continues to the row update.
            AppModule.ShowMessage("メール送信で失敗：" & ex.Message, MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            結果 = ex.Message
        End Try

        '処理中の表示
        If 結果 <> "" Then
            AppModule.InvokeOnMainForm("送信失敗（" & 結果 & "）")
        Else
            AppModule.InvokeOnMainForm("処理完了")
        End If

        ' p空 calls have no row to update, so they stop here, showing a confirmation only after a
        ' successful send.
        If p空 Then
            If 結果 <> "" Then
                Exit Sub
            End If
            AppModule.ShowMessage("送信しました", MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Exit Sub
        End If

        ' The row is stamped even after a failed send. 送信結果 holds the error text cut to 255
        ' characters, or an empty string on success. The importer's LoadRows runs afterwards
        ' inside the same Try.
        Try
            行.BeginEdit()
            行("送信日時") = Now
            行("送信結果") = Left(結果, 255)

            ' Detail rows record the number that was sent; other kinds copy 今回値 into 前回値.
            If 種別 = 0 Then
                行("送信番号") = 番号
            Else
                行("前回値") = 行("今回値")
            End If

            行.EndEdit()

            取込.LoadRows()

        Catch ex As Exception
            異常文 = ""
            ' The message tells whether the update failed after a successful send or after a
            ' failed one.
            If 結果 <> "" Then
                異常文 = "【" & 種別名 & "】送信失敗後の更新で失敗"
            Else
                異常文 = "【" & 種別名 & "】送信後の更新で失敗"
            End If
            異常文 = 異常文 & "：" & ex.Message
            AppModule.ShowMessage(異常文, MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every missing mail setting for the given kind, joined by 、 and wrapped in one
    ''' sentence, or returns an empty string when nothing is missing. For example, an empty host and
    ''' a port of 0 give 未設定の項目があります（送信サーバー、ポート番号）. ProcessDataRow treats any non-empty result as a
    ''' reason to abort.
    ''' </summary>
    Friend Function BuildReportSuffix(種別 As AppConstants.ExportKind) As String

        Dim 結果 As String = ""

        If AppModule.ActiveConfig(SettingKey.MailHost) = "" Then
            結果 = "送信サーバー"
        End If
        ' A port at or below zero counts as unset, just like an empty text setting.
        If AppModule.ActiveConfig(SettingKey.MailPort) <= 0 Then
            結果 = CStr(結果 & IIf(結果 = "", "", "、") & "ポート番号")
        End If
        If AppModule.ActiveConfig(SettingKey.MailUser) = "" Then
            結果 = CStr(結果 & IIf(結果 = "", "", "、") & "ユーザー名")
        End If
        If AppModule.ActiveConfig(SettingKey.MailPassword) = "" Then
            結果 = CStr(結果 & IIf(結果 = "", "", "、") & "パスワード")
        End If
        If AppModule.ActiveConfig(SettingKey.MailFrom) = "" Then
            結果 = CStr(結果 & IIf(結果 = "", "", "、") & "送信元")
        End If

        ' Only one subject setting is checked, chosen by kind. A kind matching none of these
        ' branches adds nothing here.
        If 種別 = 0 Then
            If AppModule.ActiveConfig(SettingKey.StandardSubject) = "" Then
                結果 = CStr(結果 & IIf(結果 = "", "", "、") & "明細件名")
            End If
        ElseIf 種別 = AppConstants.ExportKind.Reference Then
            If AppModule.ActiveConfig(SettingKey.ReferenceSubject) = "" Then
                結果 = CStr(結果 & IIf(結果 = "", "", "、") & "件名")
            End If
        ElseIf 種別 = AppConstants.ExportKind.Inspection Then
            If AppModule.ActiveConfig(SettingKey.InspectionSubject) = "" Then
                結果 = CStr(結果 & IIf(結果 = "", "", "、") & "件名")
            End If
        ElseIf 種別 = AppConstants.ExportKind.Final Then
            If AppModule.ActiveConfig(SettingKey.FinalSubject) = "" Then
                結果 = CStr(結果 & IIf(結果 = "", "", "、") & "件名")
            End If
        ElseIf 種別 = AppConstants.ExportKind.Sample Then
            If AppModule.ActiveConfig(SettingKey.SampleSubject) = "" Then
                結果 = CStr(結果 & IIf(結果 = "", "", "、") & "抽出件名")
            End If
        End If

        If 結果 <> "" Then
            結果 = "未設定の項目があります（" & 結果 & "）"
        End If

        Return 結果

    End Function

    ''' <summary>
    ''' Returns the range widened by the given margins in rows and columns. A top or left margin
    ''' that would move the start below row or column 1 is dropped entirely rather than clamped,
    ''' while the bottom and right sides are always extended. For example, B2:D10 with margins of 1
    ''' gives R1C1:R11C5, that is A1:E11; A1:C3 with the same margins gives A1:D4.
    ''' </summary>
    Private Function GetExpandedRange(種別 As Integer, t As Worksheet,
                        セル As Range, 左余白列 As Integer,
                        ByVal 上余白行 As Integer,
                        ByVal 右余白列 As Integer,
                        ByVal 下余白行 As Integer) _
                        As Range

        '着眼点の行、列を求める

        Dim 起行 As Integer
        Dim 起列 As Integer
        Dim 終行 As Integer
        Dim 終列 As Integer
        Dim v As String

        '開始行
        If (セル.Row - 上余白行) < 1 Then
            起行 = セル.Row
        Else
            起行 = セル.Row - 上余白行
        End If

        '終行
        終行 = (セル.Row) + セル.Rows.Count - 1 + 下余白行

        '開始列
        If (セル.Column - 左余白列) < 1 Then
            起列 = セル.Column
        Else
            起列 = セル.Column - 左余白列
        End If

        '終列
        終列 = (セル.Column) + セル.Columns.Count - 1 + 右余白列

        'R1C1形式の範囲
        v = "R" & 起行 &
            "C" & 起列 & ":R" &
            終行 &
            "C" &
            終列

        ' ConvertFormula turns the R1C1 text into an A1-style address, which Worksheet.Range
        ' accepts.
        Dim CF As Object = ExcelExportHelper.ExcelApplication.ConvertFormula(v, XlReferenceStyle.xlR1C1, XlReferenceStyle.xlA1)
        Return t.Range(CF)

    End Function

    ''' <summary>
    ''' Copies the print area, enlarged by one row and column on each side, to the clipboard as a
    ''' bitmap. It then writes it as PNG to 保存先 with an extra white border derived from the page
    ''' margins. An existing file at 保存先 is deleted first. If the clipboard is empty afterwards, the
    ''' sub returns without writing a file.
    ''' </summary>
    Public Sub CaptureSheetImage(種別 As Integer, t As Worksheet,
                   保存先 As String)

        Dim 縦余白 As Integer
        Dim 横余白 As Integer

        'エクセルの貼り付け元
        Dim セル As Range

        Try
            セル = ExcelExportHelper.GetPrintArea(t)
            ' A missing print area is raised as an error and rewrapped by the Catch, so the
            ' caller's message carries both texts.
            If セル Is Nothing Then
                Throw New Exception("印刷範囲が取得できません")
            End If
        Catch ex As Exception
            Throw New Exception("印刷範囲の取得で失敗：" & ex.Message)
        End Try

        If My.Computer.FileSystem.FileExists(保存先) Then
            Try
                My.Computer.FileSystem.DeleteFile(保存先)
            Catch ex As Exception
                Throw New Exception("ファイル" & 保存先 & "の削除で失敗：" & ex.Message)
            End Try
        End If

        'startRng
        Dim セルS_Rng As Range =
                GetExpandedRange(種別, t, セル, 1, 1, 1, 1)

        '行列の幅と高さのセット
        Try
            セルS_Rng.Columns(1).ColumnWidth = 0.96E+02
            セルS_Rng.Columns(セルS_Rng.Columns.Count).ColumnWidth = 0.96E+02
            セルS_Rng.Rows(1).RowHeight = 0.96E+02
            セルS_Rng.Rows(セルS_Rng.Rows.Count).RowHeight = 0.96E+02
        Catch ex As Exception
        End Try

        'セルのコピー

        Dim flg As Boolean = ExcelExportHelper.ExcelApplication.ScreenUpdating
        ' ScreenUpdating is switched on only for the copy and is set back to False in Finally if
        ' it was off before. The outer rows and columns were sized to 96 just above, with any
        ' errors there ignored.
        Try
            If flg = False Then
                ExcelExportHelper.ExcelApplication.ScreenUpdating = True
            End If

            '画面に描画がされていない場合、クリップボードのコピーに失敗するらしく
            セルS_Rng.CopyPicture(XlPictureAppearance.xlScreen, XlCopyPictureFormat.xlBitmap)

        Catch ex As Exception
            Throw
        Finally
            If flg = False Then
                ExcelExportHelper.ExcelApplication.ScreenUpdating = False
            End If
        End Try

        縦余白 = ToPixelsY(CDec(t.PageSetup.TopMargin + t.PageSetup.HeaderMargin +
                    t.PageSetup.BottomMargin + t.PageSetup.FooterMargin))

        ' The loop runs at most once, since Exit While follows the save. The horizontal border
        ' comes from the left and right margins; the vertical one from the top, header, bottom and
        ' footer margins.
        While True
            '横の余白
            横余白 = ToPixelsX(CDec(t.PageSetup.LeftMargin + t.PageSetup.RightMargin))

            'クリップボード貼り付け
            If Clipboard.GetDataObject() Is Nothing Then Exit Sub

            'イメージ型に
            Dim image_1 As System.Drawing.Image =
                CType(Clipboard.GetDataObject().GetData(DataFormats.Bitmap), System.Drawing.Image)

            ' The canvas is the bitmap plus both borders, and the picture is drawn offset by each
            ' border divided by 1.5. For example, a 90-pixel vertical border makes the canvas 90
            ' pixels taller with a top offset of 60.
            SaveImageToFile(image_1, image_1.Width + 横余白, image_1.Height + 縦余白, 保存先,
                        CInt(横余白 / 1.5),
                        CInt(縦余白 / 1.5))
            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Draws 元画像 at (k位置, T位置) on a white iW by iH canvas, saves it as PNG under a fresh temporary
    ''' name and copies that file over 保存先. Any part of the source beyond the canvas is cut off.
    ''' </summary>
    Public Sub SaveImageToFile(元画像 As System.Drawing.Image, ByVal iW As Integer, ByVal iH As Integer,
            保存先 As String, Optional k位置 As Integer = 0, Optional T位置 As Integer = 0)

        Dim imgaa1 As New Bitmap(iW, iH)

        Dim imgs As Graphics = Graphics.FromImage(imgaa1)

        Dim 一時パス As String = My.Computer.FileSystem.GetTempFileName() & ".pdf"

        ' The white fill keeps the border area from staying transparent in the saved PNG.
        imgs.FillRectangle(Brushes.White, New System.Drawing.Rectangle(0, 0, iW, iH))

        imgs.DrawImage(元画像, k位置, T位置)

        'PNG画像をファイル保存
        imgaa1.Save(一時パス, System.Drawing.Imaging.ImageFormat.Png)

        '保存先へ
        My.Computer.FileSystem.CopyFile(一時パス, 保存先, True)

        imgs.Dispose()
        imgaa1.Dispose()

    End Sub

    ''' <summary>
    ''' Scales a size by the screen DPI relative to 96, using a graphics object from a new MainForm.
    ''' At 96 DPI the value is unchanged; at 120 DPI, 96 becomes 120.
    ''' </summary>
    Private Function ToPixelsX(as_w As Decimal) As Integer

        '指定した大きさにしてピクセルを返す
        Dim gg1 As Graphics = New MainForm().CreateGraphics()
        Return CInt(CSng(as_w) * gg1.DpiX / 96)

    End Function

    ''' <summary>
    ''' Same scaling as ToPixelsX, but using the vertical DPI.
    ''' </summary>
    Private Function ToPixelsY(as_w As Decimal) As Integer
        Dim gw2 As Graphics = New MainForm().CreateGraphics()
        Return CInt(CSng(as_w) * gw2.DpiY / 96)
    End Function

    ''' <summary>
    ''' Mails one data row with str_VBADIR as the attachment and reports through 入 and T中断. T中断 is
    ''' set only when the mail settings are incomplete or sending fails. A blank 宛先 is logged and
    ''' skipped, leaving T中断 False.
    ''' </summary>
    Public Sub ProcessDataRow(ByVal 値 As Integer, 入 As LogWriter, str_VBADIR As String,
                    ByVal 置 As Integer, t As Worksheet, 行 As DataRow,
                    ByRef T中断 As Boolean)

        Dim 宛名 As String = Nothing

        T中断 = False

        ' The settings check uses 置 as the kind. Later, though, only Sample selects the sample
        ' subject, and every other value selects the final subject.
        Dim au As String = BuildReportSuffix(置)

        Dim 件名 As String
        Dim 本文 As String
        Dim 本文パス As String
        Dim 置換 As Dictionary(Of String, String)
        Dim 写し As String

        If au <> "" Then
            AppModule.ShowMessage(au, MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            T中断 = True
            Exit Sub
        End If

        宛名 = CStr(行("宛先"))
        宛名 = 宛名.Trim()

        ' The recipient was trimmed first, so a value made only of spaces counts as missing.
        If 宛名 = "" Then
            入.LogMessage("宛先が未登録です")
            Exit Sub
        End If

        Try
            置換 = New Dictionary(Of String, String)

            Dim _LL As New MailSender(CStr(AppModule.ActiveConfig(SettingKey.MailFrom)), CStr(AppModule.ActiveConfig(SettingKey.MailHost)),
                                      CInt(AppModule.ActiveConfig(SettingKey.MailPort)), CStr(AppModule.ActiveConfig(SettingKey.MailUser)),
                                      CStr(AppModule.ActiveConfig(SettingKey.MailPassword)), CBool(AppModule.ActiveConfig(SettingKey.MailUseSsl)),
                                      AppModule.RetryLabel, "")

            ' Sample rows use the sample subject and template; every other kind uses the final
            ' subject and its template. Each template is created from a built-in default when the
            ' file is missing.
            If 置 = AppConstants.ExportKind.Sample Then

                件名 = CStr(AppModule.ActiveConfig(SettingKey.SampleSubject))
                本文パス = CStr(AppModule.RetryLabel & ExcelExportHelper.DateFormatPattern)

                If Not My.Computer.FileSystem.FileExists(本文パス) Then
                    My.Computer.FileSystem.WriteAllText(本文パス, Resources2.TextResource04, False)
                End If
            Else
                件名 = CStr(AppModule.ActiveConfig(SettingKey.FinalSubject))
                本文パス = CStr(AppModule.RetryLabel & ExcelExportHelper.ExportFolder)

                If Not My.Computer.FileSystem.FileExists(本文パス) Then
                    My.Computer.FileSystem.WriteAllText(本文パス, Resources2.TextResource07, False)
                End If
            End If

            本文 = My.Computer.FileSystem.ReadAllText(本文パス)

            本文 = Replace(本文, "{名前}", CStr(行("登録名")),
                1, -1, CompareMethod.Text)

            件名 = Replace(件名, "{番号}", CStr(行("番号")),
                1, -1, CompareMethod.Text)

            置換.Add("件名", 件名)
            置換.Add("本文", 本文)

            写し = CStr(AppModule.ActiveConfig(SettingKey.MailCc))

            ' Unlike ExportSheetReport, only {名前} in the body and {番号} in the subject are filled
            ' here, and the CC is always added.
            _LL.Send("報告", 置換, 宛名, 写し,
                    New String() {str_VBADIR}, 件名, CBool(AppModule.ActiveConfig(SettingKey.MailIsHtml)))

        Catch ex As Exception
            入.LogMessage(AppModule.FormatErrorMessage(値, ex, "画像張付失敗", True))
            ' Any failure in template handling or sending is logged with the label 画像張付失敗 and sets
            ' the abort flag.
            T中断 = True
        End Try

    End Sub

End Module
