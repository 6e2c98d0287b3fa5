Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Security.Cryptography

''' <summary>
''' Downloads a list file in the background when enough days have passed, and on request checks
''' whether the MD5 hash of the prefix joined to the key appears in the newer of the built-in and
''' downloaded lists.
''' </summary>
Friend Class IntegrityChecker

#Region " Variables "

    Private downloadUrl As String                                               'Download address
    Private savePath As String                                                  'Save path
    Private downloadInterval As Integer                                         'Days between downloads
    Private checkInterval As Integer                                            'Days between checks
    Private baseDate As Date                                                    'Day zero
    Private dayNumber As Integer                                                'Days since day zero
    Private keyCode As String
    ''' <summary>
    ''' Both keyCode and keyPrefix must be non-empty for any check to run; the prefix length also
    ''' sets how many leading list bytes are skipped.
    ''' </summary>
    Private keyPrefix As String

    Private WithEvents bw As BackgroundWorker                                   'Backgroundworker

#End Region

#Region " Constructor "

    Friend Sub New(ByVal url As String, ByVal path As String, ByVal downloadDays As Integer, ByVal checkDays As Integer, ByVal startDate As Date, ByVal code As String, ByVal prefix As String)
        downloadUrl = url
        savePath = path
        downloadInterval = downloadDays
        checkInterval = checkDays
        baseDate = startDate
        keyCode = code
        keyPrefix = prefix

        ' Counts whole days from baseDate to today using OLE Automation dates. For example, a base
        ' of 1 March and today of 11 March gives 10.
        dayNumber = CInt(Today.Date.ToOADate() - baseDate.ToOADate())

        bw = New BackgroundWorker
        ' Starting the worker here begins the download check on a pool thread as soon as the
        ' object is created.
        bw.RunWorkerAsync()
    End Sub

#End Region

#Region " Background Events "

    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        Try
            Dim lastDownloadDay As Integer = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.Minimal))

            ' The download is due only when strictly more than downloadInterval days have passed.
            ' For example, with a last download on day 10 and an interval of 7, it first runs on
            ' day 18.
            If (dayNumber - lastDownloadDay) > downloadInterval Then
                Try
                    Dim tempFile As String = My.Computer.FileSystem.GetTempFileName
                    My.Computer.Network.DownloadFile(downloadUrl, tempFile, "", "", False, dayNumber, True)
                    ' Downloading to a temp file first means a failed download leaves the existing
                    ' saved list untouched.
                    My.Computer.FileSystem.CopyFile(tempFile, savePath, True)

                    ' The stored day is written on MainForm's thread and only after the copy
                    ' succeeds. Any failure is swallowed, so the download is retried next time.
                    AppModule.MainForm.Invoke(New ErrorSink(Sub()
                                                                AppModule.ActiveConfig(AppConstants.SettingKey.Minimal) = dayNumber
                                                            End Sub))
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted

    End Sub

#End Region

#Region " Function "

    Private Function LoadListData() As Byte()
        Dim listData() As Byte = Nothing
        Dim fileData() As Byte = Nothing
        Try
            Dim lastCheckDay As Integer = CInt(AppModule.ActiveConfig(AppConstants.SettingKey.Basic))

            ' When no check is due, control falls through to the final Return Nothing, so
            ' VerifyIntegrity returns False.
            If (dayNumber - lastCheckDay) > checkInterval Then                  'Check due?
                listData = Resources2.BinaryResource02                           'Built-in list
                If My.Computer.FileSystem.FileExists(savePath) Then
                    fileData = My.Computer.FileSystem.ReadAllBytes(savePath)   'File read
                Else
                    fileData = Nothing
                End If

                If fileData IsNot Nothing Then
                    ' The first four bytes of each list are read as an unsigned version number.
                    ' The downloaded file is used only when its number is strictly greater.
                    Dim builtInVersion As UInteger = BitConverter.ToUInt32(listData, 0)
                    If BitConverter.ToUInt32(fileData, 0) > builtInVersion Then  'Newer file?
                        listData = fileData
                    End If
                End If

                ' Recording today's day number makes calls within the next checkInterval days
                ' return Nothing.
                AppModule.ActiveConfig(AppConstants.SettingKey.Basic) = dayNumber  'Check date
                Return listData
            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Return Nothing
    End Function

    Friend Function VerifyIntegrity() As Boolean
        If keyCode.Length > 0 Then
            If keyPrefix.Length > 0 Then
                Dim listData() As Byte = LoadListData()
                If listData Is Nothing Then
                    Return False
                End If

                ' Drops keyPrefix.Length leading bytes. For example, a four-character prefix on a
                ' 164-byte list leaves 160 bytes, which is ten 16-byte hash records.
                Dim entries() As Byte = New Byte(listData.Length - keyPrefix.Length - 1) {}
                Array.Copy(listData, keyPrefix.Length, entries, 0, entries.Length)

                Try
                    If ContainsKeyHash(entries, keyCode.Trim().ToUpper(), keyPrefix.Trim().ToUpper()) Then
                        ' When ContainsKeyHash returns True, the result depends only on whether
                        ' the key and prefix lengths differ.
                        Return (keyCode.Length <> keyPrefix.Length)
                    End If
                Catch ex As OverflowException
                    ' Resets the stored check day to 0 so the next call checks again, then passes
                    ' the exception to the caller.
                    AppModule.ActiveConfig(AppConstants.SettingKey.Basic) = 0
                    Throw
                Catch ex As Exception
                    Return False
                End Try
            End If
        End If

        Return False
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function ContainsKeyHash(ByVal data() As Byte, ByVal key As String, ByVal prefix As String) As Boolean
        ' The 16-byte hash is searched for by binary search, which treats data as ascending
        ' 16-byte records.
        Dim hash As Byte() = MD5.Create().ComputeHash(Encoding.Unicode.GetBytes(prefix & key))
        Dim low As Integer
        Dim high As Integer
        Dim mid As Integer
        Dim index As Integer
        Dim diff As Integer

        low = 0
        ' For example, 160 bytes gives 10 records, so high starts at 9.
        high = CInt(data.Length / hash.Length - 1)
        diff = 0

        While low <= high
            mid = (low + high) \ 2

            For index = 0 To UBound(hash)
                ' The first differing byte decides which half to keep. If all 16 bytes match, diff
                ' stays 0 and the search stops.
                diff = CInt(hash(index)) - CInt(data(mid * hash.Length + index))
                If diff > 0 Then
                    low = mid + 1
                    Exit For
                ElseIf diff < 0 Then
                    high = mid - 1
                    Exit For
                End If
            Next

            If diff = 0 Then
                Exit While
            End If
        End While

        ' After a match, diff is 0, so low/diff is infinite or NaN and CInt throws
        ' OverflowException. Otherwise, low 6 and diff 4 gives 1.5, which rounds to 2 and returns
        ' True, while low 1 and diff 3 rounds to 0 and returns False.
        Return CInt(low / diff) > 0
    End Function

#End Region

End Class
