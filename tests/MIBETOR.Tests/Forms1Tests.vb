Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MIBETOR
Imports Xunit

''' <summary>
''' The support e-mail, period dialog, reports window, options, document numbers, compact,
''' archive and licence dialogs. Unreachable here: the report runs (slot sheet names and
''' report columns are hidden, so every report tab is dropped), the options pages that need the
''' data layer (it never opens: its adapter SELECT is hidden) and the archive button (it needs it).
''' </summary>
Public Class Forms1Tests
    ''' <summary>
    ''' Every step that touches a form, a config value or Excel runs inside Host.Run on this shared
    ''' instance. The helpers below pass results back out through locals captured by the lambdas.
    ''' </summary>
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    ''' <summary>An SMTP server on 127.0.0.1 that answers every command and keeps each message.</summary>
    Private NotInheritable Class SmtpListener
        Implements IDisposable
        ''' <summary>
        ''' Port 0 lets the operating system choose a free loopback port. The constructor reads the
        ''' real number back after Start.
        ''' </summary>
        Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' Each entry is one message body: the lines between the DATA command and the lone dot,
        ''' each followed by a newline. Serve adds entries on its own thread.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        Public ReadOnly Port As Integer

        ''' <summary>
        ''' Start must run before LocalEndpoint is read, because with port 0 the port is only
        ''' assigned once the socket is bound. The serving thread is a background thread, so a
        ''' blocked accept does not keep the test process alive.
        ''' </summary>
        Public Sub New()
            _listener.Start()
            Port = CType(_listener.LocalEndpoint, IPEndPoint).Port
            Call New Thread(AddressOf Serve) With {.IsBackground = True}.Start()
        End Sub

        ''' <summary>
        ''' Serves one client at a time. The variable data is Nothing while commands are being read
        ''' and holds a builder while a message body is collected. The outer loop ends only when
        ''' AcceptTcpClient throws after Dispose stops the listener, and the catch swallows that.
        ''' </summary>
        Private Sub Serve()
            Try
                Do
                    ' Each connection gets its own reader and writer and is disposed when the
                    ' client hangs up. The outer loop then waits for the next client.
                    Using client = _listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()),
                          writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                        Dim data As Text.StringBuilder = Nothing
                        ' An SMTP client waits for a 220 greeting before it sends anything, so
                        ' this must come before the first read.
                        writer.WriteLine("220 ready")
                        Do
                            Dim line = reader.ReadLine()
                            ' ReadLine gives Nothing once the client closes the connection, which
                            ' ends this session.
                            If line Is Nothing Then Exit Do
                            ' While a body is being collected, every line except a lone dot is
                            ' kept as it arrives.
                            If data IsNot Nothing AndAlso line <> "." Then
                                data.AppendLine(line)
                            ElseIf data IsNot Nothing Then
                                ' The lock is taken because the test thread reads Messages while
                                ' this thread may still be adding to it.
                                SyncLock Messages
                                    Messages.Add(data.ToString())
                                End SyncLock
                                data = Nothing
                                writer.WriteLine("250 ok")
                            ElseIf line.StartsWith("DATA") Then
                                data = New Text.StringBuilder()
                                writer.WriteLine("354 go on")
                            Else
                                ' Every other command, such as EHLO, MAIL FROM and RCPT TO, gets a
                                ' plain 250. The client therefore sees no extensions offered. QUIT
                                ' gets 221, after which the client closes and ReadLine returns
                                ' Nothing.
                                writer.WriteLine(If(line.StartsWith("QUIT"), "221 bye", "250 ok"))
                            End If
                        Loop
                    End Using
                Loop
            Catch ex As Exception
                ' stopped
            End Try
        End Sub

        ''' <summary>
        ''' Stopping the listener makes the pending AcceptTcpClient throw, which ends Serve. Nothing
        ''' listens on Port afterwards, and the failure test relies on that.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _listener.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' The workbook file name, read on the host thread, is the key that ReportConfigs and the form
    ''' constructors take.
    ''' </summary>
    Private Function Key() As String
        Dim name As String = Nothing
        Host.Run(Sub() name = WorkbookPathHelper.GetWorkbookFileName(Host.Book))
        Return name
    End Function

    ''' <summary>
    ''' Points the active config at the local listener, with no user name and no SSL. Every caller
    ''' runs it inside Host.Run.
    ''' </summary>
    Private Shared Sub UseSmtp(port As Integer)
        AppModule.ActiveConfig(AppConstants.SettingKey.SmtpServer) = "127.0.0.1"
        AppModule.ActiveConfig(AppConstants.SettingKey.SmtpPort) = port
        AppModule.ActiveConfig(AppConstants.SettingKey.SmtpUserName) = ""
        AppModule.ActiveConfig(AppConstants.SettingKey.SmtpSsl) = False
    End Sub

    ''' <summary>
    ''' Calls a non-public instance method by name through reflection. The tests use it to fire load
    ''' and click handlers without showing the form. An exception thrown by the handler reaches the
    ''' test wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub CallPrivate(target As Object, name As String, ParamArray args As Object())
        target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>
    ''' Polls at most 200 times, 100 ms apart, so about 20 seconds in all. Each check runs inside
    ''' Host.Run, so form state such as IsDisposed is read on the host thread.
    ''' </summary>
    Private Sub WaitUntil(done As Func(Of Boolean))
        For i As Integer = 1 To 200
            Dim finished As Boolean
            Host.Run(Sub() finished = done())
            If finished Then Return
            Thread.Sleep(100)
        Next
        ' Reached only when none of the 200 checks returned True.
        Assert.True(False, "timed out")
    End Sub

    ''' <summary>A fresh database from the add-in's new-database template, with one statement run on it.</summary>
    Private Shared Function NewDatabase(name As String, sql As String) As String
        Dim file As String = Path.Combine(AddInHost.Folder, name)
        ' Overwrites any earlier file of the same name, so each test starts from the template
        ' contents.
        IO.File.WriteAllBytes(file, Resources2.BinaryResource04)
        Using connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file)
            connection.Open()
            ' The one statement seeds rows or changes the schema before the code under test opens
            ' the file.
            Call New OleDbCommand(sql, connection).ExecuteNonQuery()
        End Using
        Return file
    End Function

    Private Shared Function Scalar(file As String, sql As String) As Object
        ' A new connection for each query, so each read sees the file as the code under test left
        ' it. The result is the first column of the first row.
        Using connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file)
            connection.Open()
            Return New OleDbCommand(sql, connection).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub SupportMailGoesToSupportThroughTheOptionsSmtpServerAndIsOfferedAgain()
        ' The attachment is written to disk first because the form is given a path, not file
        ' contents.
        Dim attachment = Path.Combine(AddInHost.Folder, "steps.txt")
        File.WriteAllText(attachment, "steps")
        Using smtp As New SmtpListener()
            Dim form As SendEmailForm = Nothing
            Host.Run(Sub()
                         UseSmtp(smtp.Port)
                         ' Clears messages left by earlier tests, so the assertion after the send
                         ' sees only this test's messages.
                         Host.TakeMessages()
                         form = New SendEmailForm()
                         form.Show()
                         form.EmailBox.Text = "kari@example.com"
                         form.NameBox.Text = ""
                         ' This first click has an empty name. The test expects it to show the
                         ' name prompt and send nothing. Single on Messages later confirms that
                         ' nothing was sent.
                         form.SendEmailButton.PerformClick()
                         form.NameBox.Text = "Kari Nordmann"
                         form.SubjectBox.Text = "Invoice sheet"
                         form.MessageBox.Text = "It stops at line 3."
                         form.AttachedFilesList.Items.Add(attachment)
                         form.SendEmailButton.PerformClick()
                     End Sub)
            ' The form is expected to dispose itself once the mail has gone, so the test waits for
            ' that before reading what the listener received.
            WaitUntil(Function() form.IsDisposed)

            Dim mail = smtp.Messages.Single()
            Assert.Contains("To: support@company.example", mail)
            Assert.Contains("From: ""Kari Nordmann"" <kari@example.com>", mail)
            Assert.Contains("Subject: Invoice sheet", mail)
            Assert.Contains("It stops at line 3.", mail)
            Assert.Contains("filename=steps.txt", mail)
            ' The name prompt from the first click and the sent notice from the second click, in
            ' that order.
            Assert.Equal({"Skriv inn navnet ditt, takk!", "Eposten er sendt. Takk!"}, Host.TakeMessages().ToArray())
            Host.Run(Sub()
                         ' A new form is expected to start with the e-mail address and name of the
                         ' last successful send.
                         Using again As New SendEmailForm()
                             again.Show()
                             Assert.Equal("kari@example.com|Kari Nordmann", again.EmailBox.Text & "|" & again.NameBox.Text)
                         End Using
                     End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SupportMailThatCannotBeSentIsReportedAndTheFormStaysOpen()
        ' A listener is opened and disposed at once just to get a port that nothing listens on, so
        ' the send fails.
        Dim closedPort As Integer
        Using smtp As New SmtpListener()
            closedPort = smtp.Port
        End Using
        Dim form As SendEmailForm = Nothing
        Host.Run(Sub()
                     UseSmtp(closedPort)
                     Host.TakeMessages()
                     form = New SendEmailForm()
                     form.Show()
                     form.EmailBox.Text = "kari@example.com"
                     form.NameBox.Text = "Kari"
                     form.MessageBox.Text = "Hello"
                     form.SendEmailButton.PerformClick()
                 End Sub)
        ' The form shows the wait cursor while it sends, and the test expects it to clear once the
        ' failure is handled.
        WaitUntil(Function() Not form.UseWaitCursor)
        Host.Run(Sub()
                     Assert.False(form.IsDisposed)
                     ' The failure text is a fixed prefix followed by the error's own message, so
                     ' only the prefix is checked.
                     Assert.StartsWith("Eposten kunne ikke sendes: ", Host.TakeMessages().Single())
                     ' The form stays open after a failed send, so the test has to dispose it
                     ' itself.
                     form.Dispose()
                 End Sub)
    End Sub

    <Fact>
    Public Sub PeriodDialogReturnsLastMonthAsShownOnOkAndFalseOnCancel()
        Host.Run(Sub()
                     Dim first, last As Date
                     Dim shown As Boolean
                     ' Day 0 rolls back to the last day of the month before. For a day in March,
                     ' DateSerial(y, 3, 0) gives the last day of February, leap years included. In
                     ' January, month 1 day 0 gives 31 December of the year before.
                     Dim lastMonthEnd = DateSerial(Year(Today), Month(Today), 0)

                     ' WithDialog runs the first action once the dialog is open and the second one
                     ' to show it. The first action clicks OK without changing the proposed
                     ' period.
                     AddInHost.WithDialog(Of DateRangeDialog)(Sub(d) d.OkButton.PerformClick(),
                                                              Sub()
                                                                  Using dialog As New DateRangeDialog()
                                                                      shown = dialog.ShowPeriodEntry(first, last)
                                                                  End Using
                                                              End Sub)
                     Assert.True(shown)
                     ' Only the date parts are compared, so a time part in the returned values
                     ' does not matter.
                     Assert.Equal(New Date(lastMonthEnd.Year, lastMonthEnd.Month, 1), first.Date)
                     Assert.Equal(lastMonthEnd, last.Date)

                     AddInHost.WithDialog(Of DateRangeDialog)(Sub(d) d.CancelButton.PerformClick(),
                                                              Sub()
                                                                  Using dialog As New DateRangeDialog()
                                                                      shown = dialog.ShowPeriodEntry(first, last)
                                                                  End Using
                                                              End Sub)
                     ' After Cancel the method returns False. The values in first and last are not
                     ' checked.
                     Assert.False(shown)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ReportsWindowDropsReportsWithoutTheirSheetAndAnEmptyRunGivesExcelBack()
        Host.Run(Sub()
                     Host.TakeMessages()
                     ' Turned on beforehand so the final assertion shows that an empty run leaves
                     ' screen updating on.
                     Host.Excel.ScreenUpdating = True
                     Using form As New ExportForm(0, WorkbookPathHelper.GetWorkbookFileName(Host.Book), 4, Nothing)
                         form.Show()
                         ' The test expects every report tab to be dropped, so Generate runs with
                         ' nothing selected.
                         Assert.Equal(0, form.MainTabControl.TabPages.Count)
                         form.GenerateButton.PerformClick()
                     End Using
                     Assert.True(Host.Excel.ScreenUpdating)
                     ' An empty run shows no message at all.
                     Assert.Empty(Host.TakeMessages())
                 End Sub)
    End Sub

    <Fact>
    Public Sub SheetExportThatFailsIsReportedAndNothingIsSent()
        Host.Run(Sub()
                     Host.TakeMessages()
                     ' The image output format sends the export down the path that captures a
                     ' print area. A fresh workbook's first sheet has none, so the capture fails.
                     AppModule.ActiveConfig(AppConstants.SettingKey.ReferenceOutputFormat) = "IMAGE"
                     ' A sheet without a print area cannot be captured.
                     Dim book = Host.Excel.Workbooks.Add()
                     Try
                         ReportExporter.ExportSheetReport(0, "to@example.com", Nothing, CType(book.Worksheets(1), NetOffice.ExcelApi.Worksheet), Nothing, True)
                     Finally
                         ' Closed without saving, and the test workbook is activated again so
                         ' later tests find it active.
                         book.Close(False)
                         Host.Book.Activate()
                     End Try
                     ' Exactly one message is expected: the failure report in the shown text.
                     Assert.Equal({"【報告】で異常が発生：印刷範囲の取得で失敗：印刷範囲が取得できません"}, Host.TakeMessages())
                 End Sub)
    End Sub

    <Fact>
    Public Sub OptionsWithoutDataLayerShowOnlyTheDatabasePageWithTheStoredFile()
        Dim file = Path.Combine(AddInHost.Folder, "invoices.accdb")
        Dim book = Key()
        Host.Run(Sub()
                     Dim config = ExcelExportHelper.ReportConfigs(book)
                     ' The database path and the storage mode are stored in the workbook's config
                     ' before the form is built, so the form reads them when it loads.
                     config.SaveValue(AppConstants.SettingKey2._qCA, file)
                     ' The storage mode is stored as its numeric value in text form.
                     config.SaveValue(AppConstants.SettingKey2._FD, CStr(CInt(AppConstants.StorageMode._mCA)))
                     Try
                         Using form As New OptionsForm(0, book)
                             form.Show()
                             ' The test expects the database page to be the only tab page, since
                             ' the other option pages need the data layer.
                             Assert.Same(form.DatabaseTab, form.MainTabControl.TabPages.Cast(Of TabPage)().Single())
                             Assert.Equal(file, form.DatabaseAccessBox.Text)
                             Assert.Same(form.DbAccessTabPage, form.DatabaseConnectionTabs.SelectedTab)
                             Assert.False(form.BackupSchedulerButton.Enabled)
                         End Using
                     Finally
                         ' The stored values are reset whether or not the asserts passed, so later
                         ' tests that read the same keys see these values.
                         config.SaveValue(AppConstants.SettingKey2._qCA, "")
                         config.SaveValue(AppConstants.SettingKey2._FD, "0")
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub EmailOptionsAreStoredUnderTheNamesTheReportMailReadsAndABadPortStoresNothing()
        Dim book = Key()
        Host.Run(Sub()
                     ' The test sets SmtpServer and later reads MailHost, so it expects both keys
                     ' to name the same stored setting.
                     AppModule.ActiveConfig(AppConstants.SettingKey.SmtpServer) = "before"
                     Using form As New OptionsForm(0, book)
                         form.EmailSmtpServerBox.Text = "mail.example.com"
                         form.EmailPortBox.Text = "25x"
                         ' Runs the Apply handler directly, with the Apply button as sender,
                         ' without showing the form. With the port "25x", which is not a number,
                         ' nothing is stored and MailHost stays "before".
                         CallPrivate(form, "FillResourceValues", form.EmailApplyButton, EventArgs.Empty)
                         Assert.Equal("before", AppModule.ActiveConfig(AppConstants.SettingKey.MailHost))

                         form.EmailPortBox.Text = "2525"
                         form.EmailFromBox.Text = "shop@example.com"
                         form.EmailBccBox.Text = "copy@example.com"
                         form.EmailInvoiceSubjectBox.Text = "Invoice"
                         form.AgingSubjectBox.Text = "Aging"
                         form.RemoveInvoiceRowColCheckBox.Checked = True
                         form.ExtractProtectPasswordBox.Text = "pw"
                         CallPrivate(form, "FillResourceValues", form.EmailApplyButton, EventArgs.Empty)
                     End Using
                     ' The six values are joined with "|" and compared as one string, so a failure
                     ' shows them all. The Bcc box is expected to be stored under MailCc.
                     Assert.Equal("mail.example.com|2525|shop@example.com|copy@example.com|Invoice|Aging",
                                  String.Join("|", {AppModule.ActiveConfig(AppConstants.SettingKey.MailHost), AppModule.ActiveConfig(AppConstants.SettingKey.MailPort),
                                                    AppModule.ActiveConfig(AppConstants.SettingKey.MailFrom), AppModule.ActiveConfig(AppConstants.SettingKey.MailCc),
                                                    AppModule.ActiveConfig(AppConstants.SettingKey.StandardSubject), AppModule.ActiveConfig(AppConstants.SettingKey.SampleSubject)}))
                     Dim config = ExcelExportHelper.ReportConfigs(book)
                     ' The checkbox and the extract password are expected in the workbook's
                     ' config, not in the active config. The checked box is stored as 1.
                     Assert.Equal(1, CInt(config.LoadValue(AppConstants.SettingKey2.RemoveInvoiceRowCol)))
                     Assert.Equal("pw", CStr(config.LoadValue(AppConstants.SettingKey2.ExtractPassword)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DocumentNumberIsWrittenOnlyWhenChanged()
        Dim book = Key()
        Host.Run(Sub()
                     Dim config = ExcelExportHelper.ReportConfigs(book)
                     ' The stored invoice number is set first, so the load handler has a known
                     ' value to show.
                     config.SaveValue(AppConstants.SettingKey2.InvoiceNumber, "5")
                     Host.TakeMessages()
                     Try
                         Using form As New DocumentNumbersForm(book)
                             CallPrivate(form, "DocumentNumbersForm_Load", form, EventArgs.Empty)
                             Assert.Equal("5", form.InvoiceBox.Text)
                             Assert.False(form.QuoteBox.Enabled)
                             ' The first Apply comes with no change and is expected to give the
                             ' no-change notice and write nothing. The second comes after the
                             ' number is changed to 12 and is expected to store it.
                             CallPrivate(form, "ApplyButton_Click", form.ApplyButton, EventArgs.Empty)
                             form.InvoiceBox.Text = "12"
                             CallPrivate(form, "ApplyButton_Click", form.ApplyButton, EventArgs.Empty)
                         End Using
                         Assert.Equal(12, CInt(config.LoadValue(AppConstants.SettingKey2.InvoiceNumber)))
                         ' Two messages are expected, in this order: the no-change notice from the
                         ' first Apply, then the message from the second.
                         Assert.Equal({"There are no changes in the current session.", ""}, Host.TakeMessages().ToArray())
                     Finally
                         ' The number is reset whether or not the asserts passed, so later tests
                         ' do not see the changed value.
                         config.SaveValue(AppConstants.SettingKey2.InvoiceNumber, "0")
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub CompactKeepsADatedCopyAndTheDataAndTheFormRefusesAnotherFile()
        Dim file = NewDatabase("compact.accdb", "INSERT INTO actividad (projdate) VALUES ('2024-01-05 00:00:00')")
        ' The test expects compacting to keep the seeded row and to leave one copy beside the
        ' file.
        CompactDatabaseForm.CompactDatabase(file, True)
        Assert.Equal(1L, CLng(Scalar(file, "SELECT COUNT(*) FROM actividad")))
        ' The pattern needs an underscore after "compact", so it matches the copy and not
        ' compact.accdb itself. Single also fails if copies from earlier runs are still in the
        ' folder.
        Dim copy = Directory.GetFiles(AddInHost.Folder, "compact_*.accdb").Single()
        ' Eight digits, an underscore, six digits, then the extension, as the name of a dated
        ' copy.
        Assert.Matches("compact_\d{8}_\d{6}\.accdb$", copy)

        Dim book = Key()
        Host.Run(Sub()
                     Host.TakeMessages()
                     Using form As New CompactDatabaseForm(book, file)
                         form.Show()
                         ' The form was opened for file, and the test then points its path box at
                         ' a different file. The test expects it to refuse and to show only the
                         ' error message.
                         form.DatabasePathBox.Text = copy
                         form.CompactButton.PerformClick()
                     End Using
                     Assert.Equal({"Error : the database locations is invalid. Exiting."}, Host.TakeMessages().ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveLeavesTheOldRecordsInTheCopyAndTheNewOnesInTheDatabase()
        ' Actividad row 1 is dated before the cutoff passed below, and row 2 falls on the cutoff
        ' day itself. Each detail row points at one actividad row, and the single planificacion
        ' row is dated before the cutoff.
        Const rows As String = "INSERT INTO actividad (id, projdate) VALUES (1, '2023-06-30 00:00:00'), (2, '2024-01-01 00:00:00'); " &
                               "INSERT INTO detalle_actividad (id_actividad) VALUES (1), (2); INSERT INTO planificacion (id, projdate) VALUES (7, '2023-12-31 00:00:00')"
        Dim live = NewDatabase("live.accdb", rows)
        ' Both files start with the same rows, so each run only has to remove the side it does not
        ' keep.
        Dim archive = NewDatabase("archive.accdb", rows)
        Host.Run(Sub()
                     Using form As New ArchiveForm()
                         ' True on the archive copy and False on the live file. The expected
                         ' results show the archive keeping the records before the cutoff and the
                         ' live file keeping the rest.
                         CallPrivate(form, "ExecuteArchive", archive, #1/1/2024#, True)
                         CallPrivate(form, "ExecuteArchive", live, #1/1/2024#, False)
                     End Using
                 End Sub)
        ' The archive keeps actividad 1, its detail row and the planificacion row.
        Assert.Equal("1|1|1", String.Join("|", Scalar(archive, "SELECT group_concat(id) FROM actividad"),
                                          Scalar(archive, "SELECT group_concat(id_actividad) FROM detalle_actividad"), Scalar(archive, "SELECT COUNT(*) FROM planificacion")))
        ' Row 2 sits exactly on the cutoff and stays in the live file, so the cutoff day belongs
        ' to the new side. Detail rows follow their actividad row, and the planificacion row
        ' leaves the live file.
        Assert.Equal("2|2|0", String.Join("|", Scalar(live, "SELECT group_concat(id) FROM actividad"),
                                          Scalar(live, "SELECT group_concat(id_actividad) FROM detalle_actividad"), Scalar(live, "SELECT COUNT(*) FROM planificacion")))
    End Sub

    <Fact>
    Public Sub LicenceRefusesAnEmptyNameAndAKeyOfTheWrongLengthAndSavesTheKeyWithoutZerosAndOnes()
        Host.Run(Sub()
                     ' The previous values are set so the test can show that the refused saves
                     ' leave them unchanged.
                     AppModule.ActiveConfig(AppConstants.SettingKey.Full) = "old name"
                     AppModule.ActiveConfig(AppConstants.SettingKey.Legacy) = "old key"
                     Host.TakeMessages()
                     Using form As New LicenseForm("MIBETOR", "1.0", "", "", False, True)
                         form.Show()
                         ' A name of only spaces is refused with the company-name prompt.
                         form.NameTextBox.Text = "   "
                         form.LicenseKeyTextBox.Text = "ABCDE FGHIJ KLMNO PQRST UVWXY"
                         form.SaveButton.PerformClick()
                         ' With a real name, the spaced key is still refused as an invalid key.
                         form.NameTextBox.Text = " ACME AS "
                         form.SaveButton.PerformClick()
                         Assert.Equal("old name|old key", AppModule.ActiveConfig(AppConstants.SettingKey.Full) & "|" & AppModule.ActiveConfig(AppConstants.SettingKey.Legacy))

                         ' The key holds a 1 and a 0 around 25 letters. It is expected to be
                         ' accepted and saved as the 25 letters alone, so zeros and ones are
                         ' dropped while spaces are not.
                         form.LicenseKeyTextBox.Text = "1ABCDE0FGHIJKLMNOPQRSTUVWXY"
                         form.SaveButton.PerformClick()
                         ' A successful save hides the form.
                         Assert.False(form.Visible)
                     End Using
                     ' The name is stored trimmed, and the key without the zero and the one.
                     Assert.Equal("ACME AS|ABCDEFGHIJKLMNOPQRSTUVWXY", AppModule.ActiveConfig(AppConstants.SettingKey.Full) & "|" & AppModule.ActiveConfig(AppConstants.SettingKey.Legacy))
                     ' The three messages come in the order of the three clicks.
                     Dim shown = Host.TakeMessages()
                     Assert.Equal("Please enter the Company Name.", shown(0))
                     Assert.StartsWith("Invalid Key", shown(1))
                     Assert.Equal("License Key has been saved.", shown(2))
                 End Sub)
    End Sub
End Class
