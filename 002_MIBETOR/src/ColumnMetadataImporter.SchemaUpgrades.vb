Option Compare Text

Imports System.Data.OleDb

Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Shared by every method here; each one builds its commands on this connection, so it must be
    ''' open before any of them is called.
    ''' </summary>
    Private _connection As OleDbConnection

    ''' <summary>
    ''' Chooses the SQL text and the column-name lists. The Sqlite value takes one branch and every
    ''' other mode takes the other.
    ''' </summary>
    Private _mode As AppConstants.StorageMode

    ''' <summary>
    ''' Adds two nullable varchar(100) columns to [Attempts] when a schema probe finds nothing. A
    ''' failure is rethrown as a plain Exception.
    ''' </summary>
    Private Sub EnsureColumnExists()
        Dim missing As Boolean
        Dim command As OleDbCommand = Nothing
        Try
            ' The restriction array follows the OleDb Columns order: catalog, schema, table,
            ' column. This asks for a column named Safe in a table named UserName, and zero rows
            ' count as missing.
            missing = (_connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "UserName", "Safe"}).Rows.Count <= 0)
        Catch ex As Exception
            ' A failed schema query is treated as missing, so the ALTER is attempted anyway and
            ' any real problem surfaces there.
            missing = True
        End Try
        If missing Then
            Try
                command = New OleDbCommand
                command.Connection = _connection
                command.CommandText = "alter table [Attempts] add [UserName] varchar (100) null"
                command.ExecuteNonQuery()
                ' Both ALTERs share one Try. If this second one fails, the column added just
                ' before it stays in place.
                command.CommandText = "alter table [Attempts] add [previous_hash] varchar (100) null"
                command.ExecuteNonQuery()
            Catch ex As Exception
                ' The command is disposed here before rethrowing, because the cleanup below is
                ' skipped once the exception leaves the method.
                If command IsNot Nothing Then command.Dispose()
                ' The caption, fixed text and inner message are joined with no separator, and the
                ' original exception is not kept as InnerException.
                Throw New Exception(AppModule.DefaultCaption & "Error table EditDB [Attempts] previous_hash" & ex.Message)
            End Try
        End If
        If command IsNot Nothing Then
            command.Dispose()
            command = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Adds an integer status_Sign column to [Ist_log], defaulting to 0, when the probe for table
    ''' status_sign, column update_date returns no rows or fails.
    ''' </summary>
    Private Sub ApplyColumnChanges()
        Dim missing As Boolean
        Dim command As OleDbCommand = Nothing
        Try
            missing = (_connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "status_sign", "update_date"}).Rows.Count <= 0)
        Catch ex As Exception
            missing = True
        End Try
        If missing Then
            Try
                command = New OleDbCommand
                command.Connection = _connection
                Dim sql As String = ""
                If _mode <> AppConstants.StorageMode.Sqlite Then
                    sql = "alter table [Ist_log] add [status_Sign] integer NOT NULL DEFAULT '0'"
                Else
                    ' In Sqlite mode the same column definition also gets a named column
                    ' constraint with an ON CONFLICT FAIL clause.
                    sql = "alter table [Ist_log] add [status_Sign] integer NOT NULL DEFAULT '0' CONSTRAINT unnamed_5 not null DEFAULT 0 on conflict FAIL"
                End If
                command.CommandText = sql
                command.ExecuteNonQuery()
            Catch ex As Exception
                If command IsNot Nothing Then command.Dispose()
                Throw New Exception(AppModule.DefaultCaption & "Error table EditDB [Ist_log] status_Sign" & ex.Message)
            End Try
        End If
        If command IsNot Nothing Then
            command.Dispose()
            command = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Adds fourteen varchar(100) columns to [DayStart] when the probe for table DayStart, column
    ''' UserID finds nothing. Five names depend on the mode and nine are shared.
    ''' </summary>
    Private Sub RunMigrationBatch()
        Dim missing As Boolean
        Dim sql As String = ""
        Dim errors As String = ""
        ' Both mode-specific arrays hold five names, so one index picks the matching entry from
        ' either array.
        Dim sqliteStatements As String() = {"ID", "DayStart", "Ready", "DayEnd", "DayPult"}
        Dim defaultStatements As String() = {"ID", "Direction", "Position", "Name92", "Title_dok_fs"}
        Dim commonStatements As String() = {"PopravkaTurniketOwn", "PopravkaTurniketTitle", "PopravkaTurniketSost", "PopravkaPult", "ReadyNoIdent", "DopTimeSkud", "IdentyAttempts", "IdentyTimeBlock", "AutoIdentType"}
        Dim command As OleDbCommand = Nothing
        Try
            missing = (_connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "DayStart", "UserID"}).Rows.Count <= 0)
        Catch ex As Exception
            missing = True
        End Try
        If missing Then
            Try
                command = New OleDbCommand
                command.Connection = _connection
                ' The bound comes from sqliteStatements alone. A different length in
                ' defaultStatements would skip names or go out of range.
                Dim lastIndex As Integer = sqliteStatements.Length - 1
                For i As Integer = 0 To lastIndex
                    If _mode <> AppConstants.StorageMode.Sqlite Then
                        sql = defaultStatements(i)
                    Else
                        sql = sqliteStatements(i)
                    End If
                    command.CommandText = "alter table [DayStart] add [" & sql & "] varchar (100)"
                    ' Each ALTER has its own Try, so one failure, such as a column that already
                    ' exists, does not stop the remaining columns from being added.
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Failures build up as one string. For example, two failures give
                        ' "[DayStart] add [A] varchar (100)msgA," followed by a line feed and
                        ' "[DayStart] add [B] varchar (100)msgB".
                        errors = CStr(errors & IIf(errors = "", "", "," & Chr(10)) & "[DayStart] add [" & sql & "] varchar (100)" & ex.Message)
                    End Try
                Next i
                Dim lastCommonIndex As Integer = commonStatements.Length - 1
                For j As Integer = 0 To lastCommonIndex
                    sql = commonStatements(j)
                    command.CommandText = "alter table [DayStart] add [" & sql & "] varchar (100)"
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        errors = CStr(errors & IIf(errors = "", "", "," & Chr(10)) & "[DayStart] add [" & sql & "] varchar (100)" & ex.Message)
                    End Try
                Next j
                ' The error is raised only after every ALTER has been tried, so the columns that
                ' succeeded stay added.
                If errors <> "" Then
                    Throw New ApplicationException(errors)
                End If
            Catch ex As Exception
                ' The collected ApplicationException is caught here too and wrapped once more, so
                ' callers always receive a plain Exception.
                Throw New Exception(AppModule.DefaultCaption & "Error table EditDB DayStart" & ex.Message)
            Finally
                ' Finally disposes the command on success and on failure alike.
                If command IsNot Nothing Then
                    command.Dispose()
                    command = Nothing
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' When the probe for table FontPult2, column Model_CamOther finds nothing, drops TimeCamOther
    ''' from [Setting] and then makes two ExportTable calls.
    ''' </summary>
    Private Sub CreateIndexes()
        Dim missing As Boolean
        Dim command As OleDbCommand = Nothing
        Try
            missing = (_connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "FontPult2", "Model_CamOther"}).Rows.Count <= 0)
        Catch ex As Exception
            missing = True
        End Try
        If missing Then
            Try
                command = New OleDbCommand
                command.Connection = _connection
                command.CommandText = "alter table [Setting] drop column [TimeCamOther]"
                command.ExecuteNonQuery()
                ' The same open command object is handed to ExportTable, and its text still holds
                ' the DROP statement at that point.
                ExportTable(command, "TimeCamOther", "DropColTimeCamOther", New String() {"VideoDll will work without deleting 'TimeCamOther' from Setting"})
                ExportTable(command, "FontRegPult2", "DropColФонryРегистрNew", Nothing)
            Catch ex As Exception
                ' Unlike the other methods, this keeps the original exception as InnerException
                ' rather than copying its message.
                Throw New ApplicationException("Error table EditDB Setting alter table DropColumn Model_CamOther", ex)
            Finally
                If command IsNot Nothing Then
                    command.Dispose()
                    command = Nothing
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds fourteen varchar(100) columns to [DayStart] when the probe for table DayStart, column
    ''' Concurr_pass_status finds nothing. It follows the same collect-then-throw pattern as
    ''' RunMigrationBatch.
    ''' </summary>
    Private Sub RunMaintenanceScript()
        Dim missing As Boolean
        Dim errors As String = ""
        Dim sql As String = ""
        Dim sqliteStatements As String() = {"Concurr_pass_fio", "Concurr_pass_con_begin", "Concurr_pass_con_end", "Concurr_lock_fio", "Concurr_lock_con_begin", "Concurr_lock_con_end"}
        Dim defaultStatements As String() = {"status", "text_status", "status2", "text_status2", "timer_visit", "end_visit"}
        Dim commonStatements As String() = {"status_camo", "text_status_camo", "status_camo_2", "text_status_camo_2", "Timer_camo", "end_camo", "Count_loop_visit", "Count_loop_camo"}
        Dim command As OleDbCommand = Nothing
        Try
            missing = (_connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "DayStart", "Concurr_pass_status"}).Rows.Count <= 0)
        Catch ex As Exception
            missing = True
        End Try
        If missing Then
            Try
                command = New OleDbCommand
                command.Connection = _connection
                ' Both mode-specific arrays hold six names. Here the test is written as = Sqlite,
                ' but the choice matches the other methods.
                Dim lastIndex As Integer = sqliteStatements.Length - 1
                For i As Integer = 0 To lastIndex
                    If _mode = AppConstants.StorageMode.Sqlite Then
                        sql = sqliteStatements(i)
                    Else
                        sql = defaultStatements(i)
                    End If
                    command.CommandText = "alter table [DayStart] add [" & sql & "] varchar (100)"
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        errors = CStr(errors & IIf(errors = "", "", "," & Chr(10)) & "[DayStart] add [" & sql & "] varchar (100)" & ex.Message)
                    End Try
                Next i
                Dim lastCommonIndex As Integer = commonStatements.Length - 1
                For j As Integer = 0 To lastCommonIndex
                    sql = commonStatements(j)
                    command.CommandText = "alter table [DayStart] add [" & sql & "] varchar (100)"
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        errors = CStr(errors & IIf(errors = "", "", "," & Chr(10)) & "[DayStart] add [" & sql & "] varchar (100)" & ex.Message)
                    End Try
                Next j
                ' Every failed ALTER is listed after this prefix. The outer Catch then adds the
                ' caption and its own text in front.
                If errors <> "" Then
                    Throw New ApplicationException("Error table EditDB NewConcurrpass: " & errors)
                End If
            Catch ex As Exception
                Throw New Exception(AppModule.DefaultCaption & "Error table EditDB DayStart NewConcurrpass" & ex.Message)
            Finally
                If command IsNot Nothing Then
                    command.Dispose()
                    command = Nothing
                End If
            End Try
        End If
    End Sub
End Class
