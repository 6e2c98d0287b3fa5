' The form archives records by date. It copies the current database to a file the user picks, then
' deletes rows dated on or after the cutoff from the copy and rows before the cutoff from the
' original. Every handler looks up ExcelExportHelper.ReportConfigs by the key that SetReport
' stores, so SetReport is expected to run before the buttons are used. Option Compare Text makes
' the string comparisons in this file case-insensitive.
Option Compare Text

Imports System.IO

Friend Class ArchiveForm
    Private reportIndex As Integer
    Private reportKey As String
    Private importer As ColumnMetadataImporter

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Sub SetReport(ByVal i As Integer, ByVal sKey As String)
        Me.reportIndex = i
        Me.reportKey = sKey
        ' The importer is cached here, and each handler fetches it again so that it uses the
        ' current configuration.
        Me.importer = ExcelExportHelper.ReportConfigs(Me.reportKey).Options
    End Sub

    Private Sub ArchiveForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '初期表示設定
        Me.BackupButton.Select()
        '「BeforeDatePicker」に当日の１年前を設定する
        BeforeDatePicker.Value = DateAdd(DateInterval.Year, -1, Today)
    End Sub

    Private Sub BackupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupButton.Click

        Call ExcelExportHelper.ExportToWorkbook(Me.reportIndex, Me.reportKey)

    End Sub

    Private Sub SpecifyTargetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecifyTargetButton.Click
        '「対象ファイル」を明示的に指定するための「名前を付けて保存」ダイアログを開く
        'DBのパス(SourceConnectionString)を取得する
        Dim sSourceConnectionString As String
        Dim sExtension As String

        Dim objDialog As SaveFileDialog = New SaveFileDialog()

        Me.importer = ExcelExportHelper.ReportConfigs(Me.reportKey).Options

        objDialog.CheckFileExists = False

        objDialog.Title = "アーカイブの保存先を選択してください"

        ' Only in _mCA mode is the live database file used as the template for the default folder
        ' and name.
        If Me.importer.Mode = AppConstants.StorageMode._mCA Then
            '元のDBと同じフォルダー・拡張子を既定値にする
            sSourceConnectionString = Me.importer.FilePath
            sExtension = Path.GetExtension(sSourceConnectionString)
            ' If the source file has no extension, GetExtension returns "", so sExtension becomes
            ' a bare ".".
            If Strings.Left(sExtension, 1) <> "." Then
                sExtension = "." & sExtension
            End If
            objDialog.InitialDirectory = Path.GetDirectoryName(sSourceConnectionString)
            ' For example, "plan.accdb" becomes "plan", then today's date in yyyyMMdd form, then
            ' ".accdb".
            objDialog.FileName = Path.GetFileNameWithoutExtension(sSourceConnectionString) & Format(Now(), "yyyyMMdd") & sExtension
        Else
            objDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ' In the other mode, FilePath serves only as a base name under My Documents, with
            ' ".accdb" always appended.
            objDialog.FileName = Me.importer.FilePath & Format(Now(), "yyyyMMdd") & ".accdb"
        End If

        ' Cancelling leaves any previously chosen target in the box.
        If objDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            TargetFileBox.Text = objDialog.FileName
        End If
    End Sub

    Private Sub ArchiveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArchiveButton.Click
        '実行処理
        Dim sTargetFile As String

        Me.importer = ExcelExportHelper.ReportConfigs(Me.reportKey).Options

        ' Trimming makes a whitespace-only entry count as empty.
        sTargetFile = TargetFileBox.Text.Trim()

        '「対象ファイル」を明示的に指定していない場合は処理を中止する
        If sTargetFile = "" Then
            Call AppModule.ShowMessage("対象ファイル名を明示的に指定してください", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
            TargetFileBox.Select()
            Exit Sub
        End If

        '「対象ファイル」が既に存在する場合は上書きを確認する
        If My.Computer.FileSystem.FileExists(sTargetFile) Then
            If AppModule.ShowMessage("「" & sTargetFile & "」は既に存在します。上書きしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppModule.DefaultCaption) = MsgBoxResult.No Then
                TargetFileBox.Select()
                Exit Sub
            End If
        End If

        ' Outside _mCA mode, nothing is copied or deleted after the checks above.
        If Me.importer.Mode = AppConstants.StorageMode._mCA Then
            '現在のDBを「対象ファイル」にコピーする
            Try
                ' Overwrite is passed as True because the user has already confirmed it. If the
                ' copy fails, the method returns before any deletion, so the original database is
                ' left as it was.
                My.Computer.FileSystem.CopyFile(Me.importer.FilePath, sTargetFile, True)
            Catch ex As Exception
                Call AppModule.FormatErrorMessage(0, ex, "バックアップファイルの作成に失敗しました", False)
                Exit Sub
            End Try

            'コピー先では基準日以降、現在のDBでは基準日より前のデータを削除する
            Call Me.ExecuteArchive(sTargetFile, BeforeDatePicker.Value, True)
            Call Me.ExecuteArchive(Me.importer.FilePath, BeforeDatePicker.Value, False)
            Me.importer.ResetDataSet()
        End If

    End Sub

    ''' <summary>
    ''' Opens an OLE DB connection to the given file and runs five DELETE statements independently.
    ''' It gathers any failures into a single message and never throws to the caller.
    ''' </summary>
    Private Sub ExecuteArchive(ByVal sSourceConnectionString As String, ByVal dt指定月 As Date, ByVal bPrevDate As Boolean)
        'Execute Backup and Archive.
        Dim sDeleteTargetDay As String
        Dim sCompareOperator As String

        Dim oCB As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder()
        Dim oConection As OleDbConnection = New OleDbConnection()
        Dim oCommand As OleDbCommand = New OleDbCommand()

        Dim CommandTextCollection As New List(Of String)
        Dim CommandText As String

        'DBに接続する為の文字列変換
        If IntPtr.Size = 4 AndAlso StrComp(Strings.Right(Me.importer.FilePath, 4), ".mdb", CompareMethod.Text) = 0 Then
            oCB.Provider = "Microsoft.Jet.OLEDB.4.0"
        Else
            oCB.Provider = "Microsoft.ACE.OLEDB.12.0"
        End If
        oCB.DataSource = sSourceConnectionString

        'DBへ接続する
        oConection.ConnectionString = oCB.ConnectionString
        ' If the connection fails to open, the objects are disposed and no statement runs.
        Try
            oConection.Open()
        Catch ex As Exception
            Call AppModule.FormatErrorMessage(0, ex, "バックアップに失敗しました", False)
            oCommand.Dispose()
            oConection.Dispose()
            Exit Sub
        End Try

        'SQLの作成
        'テーブル毎にDELETE文を作成するための配列を全クリア
        CommandTextCollection.Clear()

        ' The returned text is concatenated directly into every WHERE clause and also shown in the
        ' error message.
        sDeleteTargetDay = ExcelExportHelper.FormatCellValue(dt指定月, 1, False, False)

        ' With cutoff day X, the copy keeps rows before X and the original keeps rows from X on,
        ' so each row stays in exactly one of the two files.
        If bPrevDate = True Then
            'バックアップ先では基準日以降のデータを削除する
            sCompareOperator = " >= "
        Else
            '現在のDBでは基準日より前のデータを削除する
            sCompareOperator = " < "
        End If
        ' Child rows are deleted before their parent table, because they are found through a
        ' subquery on actividad or planificacion, which would no longer match once the parent rows
        ' are gone.
        CommandTextCollection.Add("DELETE FROM detalle_actividad WHERE id_actividad IN (SELECT id FROM actividad WHERE projdate" & sCompareOperator & sDeleteTargetDay & ")")
        CommandTextCollection.Add("DELETE FROM recurso_actividad WHERE id_actividad IN (SELECT id FROM actividad WHERE projdate" & sCompareOperator & sDeleteTargetDay & ")")
        CommandTextCollection.Add("DELETE FROM actividad WHERE projdate" & sCompareOperator & sDeleteTargetDay)
        CommandTextCollection.Add("DELETE FROM detalle_planificacion WHERE id_planificacion IN (SELECT id FROM planificacion WHERE projdate" & sCompareOperator & sDeleteTargetDay & ")")
        CommandTextCollection.Add("DELETE FROM planificacion WHERE projdate" & sCompareOperator & sDeleteTargetDay)

        Dim sSQLs As String

        sSQLs = ""

        'DELETEを実行する
        For Each CommandText In CommandTextCollection
            oCommand.Connection = oConection
            oCommand.CommandText = CommandText
            ' A failed statement is recorded and the loop carries on, so the later deletes still
            ' run.
            Try
                oCommand.ExecuteNonQuery()
            Catch ex As Exception
                sSQLs = sSQLs & IIf(sSQLs = "", "", vbCrLf) & oCommand.CommandText & vbCrLf & "エラー内容：" & ex.Message
            End Try
        Next
        oCommand.Dispose()
        oConection.Dispose()

        ' The message appears only if at least one statement failed.
        If sSQLs <> "" Then
            Call AppModule.ShowMessage("削除処理でエラーが発生しました。" & IIf(bPrevDate, "（バックアップ先）", "（現在のデータベース）") & " 削除基準日：" & sDeleteTargetDay & vbCrLf & vbCrLf & sSQLs, MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End If

    End Sub
End Class
