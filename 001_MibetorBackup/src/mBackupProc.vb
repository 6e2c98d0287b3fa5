' Performs one backup run: builds the settings, logs a start marker, ensures the destination
' folder exists and writes a new zip holding each listed file that exists, logging missing or
' failing files and the outcome to the configured log. When settings cannot be built or the log
' cannot be written, ReportGeneralErrorOnDesktop appends the error to a desktop file instead.
Imports System
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Module mBackupProc
    Friend Sub ExecuteBackup()
        Dim sBackupFilename As String
        Dim oBackupSettings As cBackupSettings = Nothing
        Dim oEx As Exception = Nothing
        Dim sErrMsg As String

        Try
            oBackupSettings = New cBackupSettings()
            ' Writes a line holding only the timestamp, separating this run from earlier ones in
            ' the log.
            AppendLogEntry("", oBackupSettings.BackupLogFile)
            AppendLogEntry("Backup started", oBackupSettings.BackupLogFile)
        Catch ex As Exception
            oEx = ex
        End Try
        ' AppendLogEntry handles its own errors, so this is set only when building the settings
        ' throws; with no log path known, the run reports to the desktop and stops.
        If oEx IsNot Nothing Then
            ReportGeneralErrorOnDesktop(0, oEx, "Error on creating backup settings object.", False)
            Exit Sub
        End If

        sErrMsg = ""
        Try
            sBackupFilename = oBackupSettings.BackupDestinationFolder
            If Directory.Exists(sBackupFilename) = False Then
                Directory.CreateDirectory(sBackupFilename)
            End If
            If sBackupFilename.Substring(sBackupFilename.Length - 1, 1) <> "\" Then sBackupFilename += "\"
            ' Name pattern Mibetor-BackupFile-yyyyMMdd-HHmmss.zip; FileMode.Create replaces an
            ' archive from a run in the same second.
            sBackupFilename += "Mibetor-BackupFile-" + DateTime.Now.ToString("yyyyMMdd-HHmmss") + ".zip"

            ' An empty list skips the archive entirely, yet the run is still logged as finished.
            If oBackupSettings.BackupFilesToBackup <> "" Then
                Using zipFile As FileStream = New FileStream(sBackupFilename, FileMode.Create)
                    ' Update mode needs a readable, writable, seekable stream, which
                    ' FileMode.Create supplies; the archive is written out when this Using ends,
                    ' before the file stream closes.
                    Using zip As ZipArchive = New ZipArchive(zipFile, ZipArchiveMode.Update)
                        For Each sFile As String In oBackupSettings.BackupFilesToBackup.Split(";"c)
                            If File.Exists(sFile) = True Then
                                Dim sErrors As String = ""
                                Try
                                    ' The entry name is the full path with colons removed, e.g.
                                    ' C:\Data\a.xlsx is stored as C\Data\a.xlsx, so the drive
                                    ' letter becomes the top folder.
                                    Call ZipFileExtensions.CreateEntryFromFile(zip, sFile, sFile.Replace(":", ""))
                                Catch e As Exception
                                    sErrors = "Error on backing up: " + sFile + vbCrLf + "----" + e.Message
                                End Try
                                If sErrors <> "" Then
                                    AppendLogEntry(sErrors, oBackupSettings.BackupLogFile)
                                End If
                            Else
                                AppendLogEntry("File does not exist: " + sFile, oBackupSettings.BackupLogFile)
                            End If
                        Next
                    End Using
                    zipFile.Close()
                End Using
            End If
            AppendLogEntry("Backup finished successfully.", oBackupSettings.BackupLogFile)
        Catch e As Exception
            ' Errors outside the per-file handling, such as creating the folder or opening the
            ' archive, end the run before the success entry and are logged below.
            sErrMsg = e.Message
        End Try

        If sErrMsg <> "" Then
            AppendLogEntry(sErrMsg, oBackupSettings.BackupLogFile)
        End If
    End Sub

    Private Sub AppendLogEntry(sMsg As String, sLogFile As String)
        Dim oEx As Exception = Nothing
        Dim sFilepath As String
        Try
            sFilepath = Path.GetDirectoryName(sLogFile)
            If Directory.Exists(sFilepath) = False Then Directory.CreateDirectory(sFilepath)
            System.IO.File.AppendAllText(sLogFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " - " + sMsg + vbCrLf, System.Text.Encoding.UTF8)
        Catch ex As Exception
            oEx = ex
        End Try
        If Not oEx Is Nothing Then ReportGeneralErrorOnDesktop(0, oEx, vbCrLf + "Error on appending Invoice Manager for Excel log file.", False)
    End Sub

    ''' <summary>
    ''' Combines the top message with the exception message and up to two levels of inner exception
    ''' messages, then appends the result with a timestamp to a text file on the current user's
    ''' desktop.
    ''' </summary>
    Public Sub ReportGeneralErrorOnDesktop(iProcess As Integer, ex As Exception, sMessageTop As String, bReturnMessageOnly As Boolean)
        Dim sMsg As String = ""
        Dim sDirFilename As String
        Dim sLine As String
        Dim oException As Exception

        If Not ex Is Nothing Then
            sMsg = ex.Message
            oException = ex.InnerException
            If Not oException Is Nothing Then
                sMsg += vbCrLf + vbCrLf + "Inner exception: " + oException.Message
                oException = oException.InnerException
                If Not oException Is Nothing Then
                    sMsg += vbCrLf + vbCrLf + "Inner exception: " + oException.Message
                End If
            End If
        End If

        If sMessageTop <> "" Then
            sMsg = sMessageTop + vbCrLf + vbCrLf + sMsg
        End If

        sDirFilename = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If sDirFilename.Substring(sDirFilename.Length - 1, 1) <> "\" Then sDirFilename += "\"
        sDirFilename += "Invoice-Manager-Backup-Error.txt"
        sLine = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " --- " + sMsg
        Try
            ' A failure here is swallowed, as there is nowhere left to report it.
            System.IO.File.AppendAllText(sDirFilename, sLine, System.Text.Encoding.UTF8)
        Catch eEx As Exception

        End Try
    End Sub

End Module
