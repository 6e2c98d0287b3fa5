' Lets the user compact a database file, but only when the chosen path matches the location the
' form was opened with. Loading fills the path box with that location, and browsing can replace
' it. The compact button first releases the connections of the configuration stored under the
' saved key. It then makes a timestamped backup, has Access compact the file into a temporary
' file, swaps that file in over the original, and reconfigures storage at the original location.
' Option Compare Text makes the string comparisons here ignore case.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices

Partial Friend Class CompactDatabaseForm
    ''' <summary>
    ''' Key used to look up the open database configuration in ExcelExportHelper.ReportConfigs
    ''' before compacting.
    ''' </summary>
    Private _currentDbKey As String
    ''' <summary>
    ''' Location the form was opened with; compacting proceeds only when the path box matches it,
    ''' ignoring case.
    ''' </summary>
    Private _originalDbLoc As String
#Region "constructors"
    Sub New(ByVal currentDbKey As String, ByVal originalDbLoc As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _currentDbKey = currentDbKey
        _originalDbLoc = originalDbLoc
    End Sub
#End Region

#Region "Database"
    ''' <summary>
    ''' Copies the file into its own folder with the time inserted before the extension, so app.mdb
    ''' becomes app_yyyyMMdd_HHmmss.mdb; CopyFile does not overwrite, so a second backup within the
    ''' same second throws.
    ''' </summary>
    Friend Shared Sub BackupDatabase(ByVal dbPath As String)
        Dim backupPath As String = Path.Combine(Path.GetDirectoryName(dbPath), Path.GetFileNameWithoutExtension(dbPath) & Format(Now, "_yyyyMMdd_HHmmss") & Path.GetExtension(dbPath))
        My.Computer.FileSystem.CopyFile(dbPath, backupPath)
    End Sub

    ''' <summary>
    ''' The original is deleted only after CompactRepair has finished writing the compacted copy,
    ''' which is then moved into the original's place under the same name.
    ''' </summary>
    Public Shared Sub CompactDatabase(ByVal dbPath As String, ByVal backup As Boolean)
        Dim tempPath As String
        Dim accessApp As Object

        If backup Then
            BackupDatabase(dbPath)
        End If
        ' GetTempFileName creates an empty file, so appending the database's extension gives
        ' Access a distinct target name that does not yet exist.
        tempPath = My.Computer.FileSystem.GetTempFileName() & Path.GetExtension(dbPath)
        accessApp = CreateObject("Access.Application")
        ' The third argument asks Access to also write a log of any repair problems.
        accessApp.CompactRepair(dbPath, tempPath, True)
        accessApp.Quit()
        ' Drops this side's COM reference to the Access instance after it has been told to quit.
        If Marshal.IsComObject(accessApp) Then Marshal.ReleaseComObject(accessApp)
        accessApp = Nothing
        File.Delete(dbPath)
        File.Move(tempPath, dbPath)
    End Sub

    ''' <summary>
    ''' Asks for the database file, starting at the one in the box. Returns "" when cancelled.
    ''' </summary>
    Private Function BrowseForDatabase() As String
        Using dialog As New OpenFileDialog()
            dialog.CheckFileExists = True
            ' The dialog is seeded only when the box holds a path, because Path.GetDirectoryName
            ' rejects an empty string.
            If DatabasePathBox.Text <> "" Then
                dialog.InitialDirectory = Path.GetDirectoryName(DatabasePathBox.Text)
                dialog.FileName = Path.GetFileName(DatabasePathBox.Text)
            End If
            If dialog.ShowDialog() <> DialogResult.OK Then Return ""
            Return dialog.FileName
        End Using
    End Function
#End Region

#Region "Event handlers"
    Private Sub Compact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DatabasePathBox.Text = _originalDbLoc
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim fileName As String = BrowseForDatabase() 'browse
        If fileName <> "" Then 'update the textbox
            DatabasePathBox.Text = fileName
        End If
    End Sub

    Private Sub cmdCompact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompactButton.Click
        Dim msg As String
        Dim db As CaseInsensitiveMatchers = Nothing

        If DatabasePathBox.Text <> "" Then
            ' Connections are released only for the original location so Access can work on the
            ' file; if releasing fails, the handler stops before anything is touched.
            If StrComp(DatabasePathBox.Text, _originalDbLoc, CompareMethod.Text) = 0 Then
                Try
                    db = ExcelExportHelper.ReportConfigs.Item(_currentDbKey)
                    db.Options.ReleaseResources() 'close connections

                Catch ex As Exception
                    AppModule.FormatErrorMessage(0, ex, "Error closing the database connections.", False)
                    Exit Sub
                End Try
            End If
            Try
                Me.UseWaitCursor = True 'show wait cursor
                ' Any other path is refused here, so compacting only runs on the file whose
                ' connections were just released.
                If StrComp(DatabasePathBox.Text, _originalDbLoc, CompareMethod.Text) <> 0 Then
                    MsgBox("Error : the database locations is invalid. Exiting.", MsgBoxStyle.Critical, AppModule.DefaultCaption)
                Else
                    'create a backup of the database
                    AppModule.InvokeOnMainForm("Backing up and compacting the database: " & DatabasePathBox.Text)
                    ' The backup flag is always True here, so every compact from this form is
                    ' preceded by a timestamped copy.
                    CompactDatabase(DatabasePathBox.Text.Trim, True)
                    db.ConfigureStorage(AppConstants.StorageMode._mCA, _originalDbLoc, "", "", "", "", False, False)
                End If
            Catch ex As Exception
                msg = "The database could not be compacted."
                msg &= " Check that the database file is not"
                msg &= " opened by another user"
                msg &= " and that you have write access"
                msg &= " to its folder."
                ' The formatted error text comes first, followed by the hint about locks and write
                ' access.
                msg = AppModule.FormatErrorMessage(0, ex, "Error compacting the database.", True) & vbCrLf & msg
                AppModule.InvokeOnMainForm("")
                MsgBox(msg, vbExclamation + MsgBoxStyle.OkOnly, AppModule.DefaultCaption)
            Finally
                Me.UseWaitCursor = False
                AppModule.InvokeOnMainForm("")
            End Try

            Try
                ' Storage is configured again after the attempt whether or not compacting
                ' succeeded, so the original database is reopened either way.
                If StrComp(DatabasePathBox.Text, _originalDbLoc, CompareMethod.Text) = 0 Then 'if we compacted the original db then clean up
                    db.ConfigureStorage(AppConstants.StorageMode._mCA, _originalDbLoc, "", "", "", "", False, False)
                End If
            Catch ex As Exception
                AppModule.FormatErrorMessage(0, ex, "Error reopening the database.", False)
            End Try
        Else
            MsgBox("Please select the database location.", MsgBoxStyle.Exclamation, AppModule.DefaultCaption)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Close()
    End Sub
#End Region
End Class
