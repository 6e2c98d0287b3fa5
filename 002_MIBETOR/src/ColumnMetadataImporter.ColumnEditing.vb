' Applies one column edit (add, modify or delete) to a database table over the OleDb connection
' and mirrors it in a metadata table held in the dataset. It works in stages: look up the column's
' schema, run a DDL statement only when something changed, then rewrite or remove the matching
' metadata row. After that it saves pending dataset changes, refreshes the adapter and table,
' reimports column metadata and calls both handlers. Success returns an empty string; most
' failures return a message instead of throwing. With Option Compare Text, the InStr tests and
' string comparisons below ignore case.
Option Compare Text

Imports System.Data.OleDb

Partial Friend Class ColumnMetadataImporter

    ''' <summary>
    ''' Both handlers are copied into locals after a successful edit and invoked with the table
    ''' name; a handler left as Nothing is skipped.
    ''' </summary>
    Private _statusHandler As StatusHandler
    Private _errorHandler As ErrorHandler

    ''' <summary>
    ''' Returns "" on success or an error text. The connection ends in the same open or closed state
    ''' it had on entry. Exceptions from unguarded steps, such as QueryView or ImportColumnMetadata,
    ''' are rethrown.
    ''' </summary>
    Public Function ApplyColumnChange(action As AppConstants.EditAction,
                                      tableName As String,
                                      columnName As String,
                                      dataType As String,
                                      size As Integer,
                                      scale As Integer,
                                      caption As String,
                                      formatText As String,
                                      description As String,
                                      position As Integer,
                                      defaultValue As String) As String

        Dim result As String = Nothing
        Dim metadataTable As DataTable
        Dim schemaRow As DataRow
        Dim metadataRow As DataRow
        Dim errorText As String
        Dim changed As Boolean
        Dim sql As String = Nothing
        Dim typeDefinition As String
        Dim schemaType As Integer
        Dim schemaLength As Integer
        Dim schemaScale As Integer
        Dim wasOpen As Boolean
        Dim reopened As Boolean
        Dim onStatus As StatusHandler
        Dim onError As ErrorHandler
        Dim schemaTable As DataTable = Nothing

        metadataTable = Nothing
        schemaRow = Nothing
        metadataRow = Nothing
        schemaType = 0
        errorText = ""
        changed = False
        typeDefinition = ""

        ' Record whether the connection was already open, so that only a connection opened here is
        ' closed on exit.
        wasOpen = False
        If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then
            wasOpen = True
        Else
            Try
                ' A failed Open is reported as the returned message, not thrown.
                _connection.Open()
            Catch ex As Exception
                result = ex.Message
                Return result
            End Try
        End If

        If action = AppConstants.EditAction.Modify OrElse action = AppConstants.EditAction.Delete Then
            Try
                ' The restriction array leaves the first two restrictions unset and filters on
                ' table name and column name. A lookup failure keeps its message in errorText for
                ' the reply below.
                schemaTable = _connection.GetSchema([Module].v(Of String)(-1725784913), New String() {Nothing, Nothing, tableName, columnName})
            Catch ex As Exception
                errorText = ex.Message
                schemaTable = Nothing
            End Try

            ' Modify needs exactly one matching schema row; zero or several rows are treated like
            ' a failed lookup. Delete only needs the lookup itself to succeed.
            If action = AppConstants.EditAction.Modify AndAlso schemaTable IsNot Nothing AndAlso schemaTable.Rows.Count <> 1 Then
                schemaTable = Nothing
            End If

            If schemaTable Is Nothing Then
                If Not wasOpen Then
                    _connection.Close()
                End If
                ' errorText is empty here when the lookup worked but matched the wrong number of
                ' rows.
                result = [Module].u(Of String)(646670513) & columnName & [Module].s(Of String)(970829826) & tableName & [Module].v(Of String)(649778616) & errorText
                Return result
            End If

            ' For Delete, schemaRow can stay Nothing, which is fine because only Modify reads it.
            If schemaTable.Rows.Count = 1 Then
                schemaRow = schemaTable.Rows(0)
            End If
        End If

        Try
            If action = AppConstants.EditAction.Modify Then
                ' Length is read for one type code, and length plus scale for another. Other types
                ' leave schemaLength and schemaScale at their default of 0.
                schemaType = CInt(schemaRow([Module].y(Of String)(900981007)))
                If schemaType = [Module].x(Of Integer)(110415659) Then
                    schemaLength = CInt(schemaRow([Module].s(Of String)(246511064)))
                ElseIf schemaType = [Module].x(Of Integer)(-1451648285) Then
                    schemaLength = CInt(schemaRow([Module].u(Of String)(723145452)))
                    schemaScale = CInt(schemaRow([Module].y(Of String)(-1826569102)))
                End If
            End If

            ' The metadata table must be present after QueryView, or the edit stops before any DDL
            ' runs.
            QueryView([Module].r(Of String)(-916702677), "", "", True, True)
            metadataTable = _dataSet.Tables([Module].x(Of String)(1049480515))

            If metadataTable Is Nothing Then
                result = [Module].y(Of String)(2317115) & columnName & [Module].y(Of String)(435886357) & tableName & [Module].s(Of String)(39706806)
                Return result
            End If

            changed = False

            ' The first InStr branch that matches wins. For the third branch, a requested size of
            ' 100 against a stored length of 50 sets changed, while 50 against 50 leaves it False.
            If action = AppConstants.EditAction.Modify Then
                If InStr(dataType, [Module].y(Of String)(1388434374)) > 0 Then
                    If schemaType <> 2 Then changed = True
                ElseIf InStr(dataType, [Module].v(Of String)(1446756246)) > 0 Then
                    If schemaType <> 7 Then changed = True
                ElseIf InStr(dataType, [Module].y(Of String)(927299009)) > 0 Then
                    If schemaType <> [Module].y(Of Integer)(-1857112945) Then changed = True
                    If Not changed Then
                        If size <> schemaLength Then changed = True
                    End If
                ElseIf InStr(dataType, [Module].w(Of String)(304564735)) > 0 Then
                    If schemaType <> [Module].v(Of Integer)(1606030004) Then changed = True
                    If Not changed Then
                        If scale <> schemaScale OrElse size <> schemaLength Then changed = True
                    End If
                Else
                    ' An unrecognised type on Modify returns before any DDL or metadata change.
                    result = [Module].w(Of String)(-959719497)
                    Return result
                End If
            End If

            If action <> AppConstants.EditAction.Delete Then
                ' In Access mode the caller's dataType text is used as is; otherwise a fixed
                ' substitute is used. The fourth branch always uses dataType and embeds both size
                ' and scale.
                If InStr(dataType, [Module].u(Of String)(-1113922346)) > 0 Then
                    typeDefinition = [Module].x(Of String)(-155749802) & IIf(_mode = AppConstants.StorageMode.Access, dataType, [Module].r(Of String)(-1079268286)) & [Module].y(Of String)(665937440)
                ElseIf InStr(dataType, [Module].y(Of String)(304511269)) > 0 Then
                    typeDefinition = [Module].u(Of String)(-1067062624) & IIf(_mode = AppConstants.StorageMode.Access, dataType, [Module].v(Of String)(858634848)) & [Module].u(Of String)(-1067062624)
                ElseIf InStr(dataType, [Module].s(Of String)(-2017306393)) > 0 Then
                    typeDefinition = [Module].x(Of String)(-155749802) & IIf(_mode = AppConstants.StorageMode.Access, dataType, [Module].y(Of String)(-905546493)) & [Module].r(Of String)(-964509526) & size & [Module].y(Of String)(-1989469598)
                ElseIf InStr(dataType, [Module].t(Of String)(442192970)) > 0 Then
                    typeDefinition = [Module].x(Of String)(-155749802) & dataType & [Module].v(Of String)(-381528279) & size & [Module].w(Of String)(1676282178) & scale & [Module].x(Of String)(891801906)
                End If
            End If

            ' When Modify finds no change, sql stays empty. The database is then untouched and
            ' only the metadata row is updated.
            If action = AppConstants.EditAction.Modify Then
                If changed Then
                    sql = [Module].t(Of String)(1313863580) & tableName & [Module].r(Of String)(-425143354) & columnName & [Module].v(Of String)(-1151254165) & typeDefinition
                Else
                    sql = ""
                End If
            ElseIf action = AppConstants.EditAction.Add Then
                sql = [Module].u(Of String)(1211371837) & tableName & [Module].u(Of String)(1152618335) & columnName & [Module].r(Of String)(916809920) & typeDefinition
            ElseIf action = AppConstants.EditAction.Delete Then
                sql = [Module].r(Of String)(-1150992511) & tableName & [Module].s(Of String)(-1357985442) & columnName
            Else
                sql = ""
            End If

            reopened = False

            ' The DDL runs on a freshly opened connection. Any open state, or the extra masked
            ' state test, causes a Close first and sets reopened.
            If sql <> "" Then
                Try
                    Try
                        ' The mask and the compared value come from [Module] calls; they are used
                        ' as they stand.
                        If (CInt(_connection.State) And [Module].x(Of Integer)(-311547689)) = [Module].t(Of Integer)(-224879098) Then
                            reopened = True
                            _connection.Close()
                        End If
                        If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then
                            reopened = True
                            _connection.Close()
                        End If
                        _connection.Open()
                        Call New OleDbCommand(sql, _connection).ExecuteNonQuery()
                    Catch ex As Exception
                        ' The middle word of the message depends on the action. Returning here
                        ' still runs the inner Finally and the outer Finally.
                        errorText = [Module].u(Of String)(223025287) & IIf(action = AppConstants.EditAction.Clear, [Module].y(Of String)(1790478208), IIf(action = AppConstants.EditAction.Modify, [Module].r(Of String)(-387846757), [Module].w(Of String)(947006284))) & [Module].w(Of String)(-537721515)
                        errorText = errorText & columnName & [Module].r(Of String)(-339074284) & tableName & [Module].y(Of String)(964064848) & ex.Message
                        result = errorText
                        Return result
                    End Try
                Finally
                    ' If the connection was closed just before the DDL, it is opened only for the
                    ' statement and closed again afterwards.
                    If Not reopened Then
                        _connection.Close()
                    End If
                End Try
            End If

            ' Row events stay suspended during the metadata edit. ResumeRowEvents runs even when
            ' the block returns early.
            SuspendRowEvents()
            Try
                Try
                    ' Discarding earlier pending edits leaves this edit as the only pending change
                    ' when HasChanges is checked below.
                    _dataSet.RejectChanges()

                    Try
                        ' Indexing (0) throws when no row matches; the Catch turns that into
                        ' Nothing.
                        metadataRow = metadataTable.Select([Module].t(Of String)(-1469935754) & tableName & [Module].t(Of String)(-1790948094) & columnName & [Module].v(Of String)(-394027047))(0)
                    Catch ex As Exception
                        metadataRow = Nothing
                    End Try

                    ' A Modify that clears every metadata value removes the row. For example,
                    ' position 0 with all four strings "" deletes it.
                    If action = AppConstants.EditAction.Modify AndAlso position = 0 AndAlso defaultValue = "" AndAlso caption = "" AndAlso formatText = "" AndAlso description = "" Then
                        If metadataRow IsNot Nothing Then
                            metadataRow.Delete()
                        End If
                    ElseIf action = AppConstants.EditAction.Add OrElse action = AppConstants.EditAction.Modify Then
                        If metadataRow Is Nothing Then
                            metadataRow = metadataTable.NewRow()
                        End If
                        metadataRow([Module].r(Of String)(-301777687)) = tableName
                        metadataRow([Module].v(Of String)(-1125006248)) = columnName
                        metadataRow([Module].s(Of String)(2133894537)) = caption
                        metadataRow([Module].u(Of String)(-1337519506)) = description
                        metadataRow([Module].r(Of String)(-821905997)) = formatText
                        ' Position and default are written only when supplied, so existing values
                        ' survive a call that passes 0 or "".
                        If position <> 0 Then
                            metadataRow([Module].x(Of String)(-1996326364)) = position
                        End If
                        If defaultValue <> "" Then
                            metadataRow([Module].v(Of String)(-1451370527)) = defaultValue
                        End If
                        ' Only a row created by NewRow is still detached and must be added to the
                        ' table.
                        If (metadataRow.RowState And DataRowState.Detached) = DataRowState.Detached Then
                            metadataTable.Rows.Add(metadataRow)
                        End If
                    Else
                        ' Delete and any other action remove the metadata row if one exists.
                        If metadataRow IsNot Nothing Then
                            metadataRow.Delete()
                        End If
                    End If

                Catch ex As Exception
                    result = [Module].y(Of String)(1628825833) & ex.Message & [Module].v(Of String)(-2091670761)
                    Return result
                End Try
            Finally
                ResumeRowEvents()
            End Try

            Try
                ' If LoadRows throws, the pending dataset edits are rolled back and its message is
                ' returned.
                If _dataSet.HasChanges() Then
                    LoadRows()
                End If
            Catch ex As Exception
                _dataSet.RejectChanges()
                result = [Module].x(Of String)(-1415267307) & ex.Message
                Return result
            End Try

            If sql <> "" Then
                ' Runs only after DDL changed the table's structure.
                _updater(tableName).ConfigureAdapter()
            End If

            If action = AppConstants.EditAction.Delete Then
                ' For Delete, the dropped column is also removed from the in-memory table.
                _dataSet.Tables(tableName).Columns.Remove(columnName)
            End If

            Try
                If sql <> "" Then
                    ' The table is reloaded only after DDL. Metadata is reimported after every
                    ' edit that gets this far.
                    ReloadTable(tableName)
                End If

                ImportColumnMetadata(tableName)

                onStatus = _statusHandler
                If onStatus IsNot Nothing Then
                    onStatus.Invoke(tableName)
                End If

                onError = _errorHandler
                If onError IsNot Nothing Then
                    onError.Invoke(tableName)
                End If

                result = ""
                Return result
            Catch ex As Exception
                result = [Module].s(Of String)(347897757) & ex.Message
                Return result
            End Try

        Catch ex As Exception
            ' Rethrown unchanged; the Finally still closes the connection if it was closed on
            ' entry.
            Throw
        Finally
            If Not wasOpen Then
                _connection.Close()
            End If
        End Try

        Return result
    End Function

End Class
