' Keeps a local SQLite table of error log records, tblErrorLog or its Master variant, in step with
' a remote service, and forwards new error reports to that service. Every local operation first
' calls ValidateLocalTable. It rebuilds the table when the stored schema version is not 4, then
' records the table name in LocalDatabase.ValidatedObjectList so later calls skip the checks.
' Server calls build a query-string style predicate and pass it with a route to the GetAsync,
' GetListAsync, UpdateAsync, GetToSyncAsync or PostObjectAsync helpers. Sync writes upsert rows by
' their ErrorLog GUID and stamp ModifiedDateTime or LastSyncDateTime according to RecordInSync.
' Deletes either remove rows or flag RecordDeleted, and the four lookups read only rows with
' RecordDeleted = 0 through LookupSQL and ReadLookup. Database errors caught here are reported
' through Success and ErrorContext instead of being rethrown.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class ErrorLogProxy
    Inherits TortenixBaseProxy
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the given key in APIKey; the parameterless constructor does not set it.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Local Database Interface"

    ''' <summary>
    ''' Makes sure the local error log table, or its Master copy, exists at schema version 4.
    ''' Success is False only when the version lookup, the existence check, the drop, a create
    ''' statement or the write of the version row fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True and is set False only after the table has been rebuilt, so
        ' callers can tell an existing valid table from a freshly created empty one.
        Dim pReply = New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        ' The Master variant is the same table under the name tblErrorLogMaster; every method
        ' below repeats this name derivation, and each copy must stay in step with this one.
        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Once a table has passed validation, later calls return straight away with ReplyObject
        ' True and do no database work.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            Return pReply
        End If

        Dim ExpectedVersionNo As Integer = 4
        ' The stored version is compared with ExpectedVersionNo below; a value of -1 is treated as
        ' no version row existing yet, which selects an insert instead of an update of that row.
        Dim LocalTableVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)

        If Not LocalTableVersionNo.Success Then
            ' The failed version reply is converted to a Boolean reply that carries False and its
            ' error.
            pReply = LocalTableVersionNo.asServerObjectReplyContext(False)
            Return pReply
        End If

        Dim pLocalTableExists = LocalDatabase.TableExists(TableName)
        If Not pLocalTableExists.Success Then
            ' The existence check already yields the Boolean reply type, so on failure it is
            ' returned as is.
            Return pLocalTableExists
        End If


        ' Rebuilds when the version differs or the table is missing. For example, an existing
        ' table at version 3 is dropped, recreated and its version row updated to 4, while a
        ' missing table with version -1 is created and a version row is inserted. Rows in a
        ' dropped table are lost.
        If Not LocalTableVersionNo.ReplyObject = ExpectedVersionNo OrElse Not pLocalTableExists.ReplyObject Then
            If pLocalTableExists.ReplyObject Then

                ' The drop is needed because the CREATE TABLE below has no existence guard and
                ' would fail on a table that is still present.
                Dim pDropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                If Not pDropTable.Success Then
                    pReply.Success = False
                    pReply.ErrorContext = pDropTable.ErrorContext
                    Return pReply
                End If
            End If

            ' ErrorLog holds the GUID as text, which is how every write here binds it
            ' (Guid.ToString) and how ReadLookup parses it back. RecordDeleted backs the soft
            ' delete used by the sync deletes and filtered by every lookup.
            Dim pCreateTable As New Text.StringBuilder
            pCreateTable.AppendLine("CREATE TABLE " & TableName & "(")
            pCreateTable.AppendLine("  [ErrorLog] [text]  Not NULL Primary Key, ")
            pCreateTable.AppendLine("  [ErrorLogDsc] [nvarchar]  Not NULL, ")
            pCreateTable.AppendLine("  [Message] [nvarchar]  Not NULL, ")
            pCreateTable.AppendLine("  [StaceTrace] [nvarchar]  Not NULL, ")
            pCreateTable.AppendLine("  [MethodName] [nvarchar]  Not NULL, ")
            pCreateTable.AppendLine("  [AdditionalInformation] [nvarchar]  Not NULL, ")
            pCreateTable.AppendLine("  [DateTimeStamp] [datetime]  Not NULL, ")
            pCreateTable.AppendLine("  [UserID] [text]  NULL, ")
            pCreateTable.AppendLine("  [Archive] [bit]  Not NULL, ")
            pCreateTable.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            pCreateTable.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            pCreateTable.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            Dim pCreateReply = LocalDatabase.ExecuteLocalSQL(pCreateTable.ToString)
            If Not pCreateReply.Success Then
                pReply.Success = False
                pReply.ErrorContext = pCreateReply.ErrorContext
                Return pReply
            End If

            pCreateTable = New Text.StringBuilder
            ' This index serves the UserID filter in ErrorLogLookupByUserIDAsync.
            pCreateTable.AppendLine("CREATE INDEX " & TableName & "_UserID On " & TableName & " (UserID)")
            pCreateReply = LocalDatabase.ExecuteLocalSQL(pCreateTable.ToString)
            If Not pCreateReply.Success Then
                pReply.Success = False
                pReply.ErrorContext = pCreateReply.ErrorContext
                Return pReply
            End If

            pCreateTable = New Text.StringBuilder
            pCreateTable.AppendLine("CREATE INDEX " & TableName & "_ErrorLog On " & TableName & " (ErrorLog)")
            pCreateReply = LocalDatabase.ExecuteLocalSQL(pCreateTable.ToString)
            If Not pCreateReply.Success Then
                pReply.Success = False
                pReply.ErrorContext = pCreateReply.ErrorContext
                Return pReply
            End If

            ' With -1 a new version row is inserted; otherwise the existing row is moved to 4. The
            ' literal 4 in both statements must match ExpectedVersionNo, or the next validation
            ' would rebuild the table again.
            If LocalTableVersionNo.ReplyObject = -1 Then
                pCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',4)")
                If Not pCreateReply.Success Then
                    pReply.Success = False
                    pReply.ErrorContext = pCreateReply.ErrorContext
                    Return pReply
                End If
            Else
                pCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=4 where TableName = '" & TableName & "'")
                If Not pCreateReply.Success Then
                    pReply.Success = False
                    pReply.ErrorContext = pCreateReply.ErrorContext
                    Return pReply
                End If
            End If

            ' Tells callers the table was just created and holds no rows.
            pReply.ReplyObject = False

        End If
        ' Recording the name makes the early return at the top apply to every later call for this
        ' table.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return pReply
    End Function

#Region "Lookup List"

    ''' <summary>
    ''' Maps one row of the LookupSQL result to a model by column name, so the reader must come from
    ''' that query or one with the same column aliases. Guid.Parse throws if the ErrorLog text is
    ''' not a GUID, and UserID may be NULL, so it goes through ReadSQLiteNullable.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKErrorLogModel
        Dim Model As New LKErrorLogModel
        Model.ErrorLog = Guid.Parse(sdr("ErrorLog"))
        Model.ErrorLogDsc = sdr("ErrorLogDsc")
        Model.Message = sdr("Message")
        Model.StaceTrace = sdr("StaceTrace")
        Model.MethodName = sdr("MethodName")
        Model.AdditionalInformation = sdr("AdditionalInformation")
        Model.DateTimeStamp = sdr("DateTimeStamp")
        Model.UserID = ReadSQLiteNullable(Of Guid)(sdr("UserID"), "Guid")
        Model.Archive = sdr("Archive")
        ' FirstName and LastName come from the left join with tblContact and are never NULL
        ' because LookupSQL wraps them in ifnull.
        Model.FirstName = sdr("FirstName")
        Model.LastName = sdr("LastName")

        Return Model
    End Function

    ''' <summary>
    ''' Returns the shared SELECT with its contact join after passing it and the Master flag through
    ''' TransformLookupSQL. The text ends after the join with no where clause, so each caller
    ''' appends its own, starting with the word where.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Return TransformLookupSQL("Select	tblErrorLog.ErrorLog,
tblErrorLog.ErrorLogDsc,
tblErrorLog.Message,
tblErrorLog.StaceTrace,
tblErrorLog.MethodName,
tblErrorLog.AdditionalInformation,
tblErrorLog.DateTimeStamp,
tblErrorLog.UserID,
tblErrorLog.Archive,
ifnull(FirstName,'') as FirstName,
ifnull(LastName,'') as LastName
FROM	tblErrorLog
left join tblContact on ContactID=UserID", UseMasterDatabase)


    End Function

#End Region

#End Region

#Region "Server Database Interface"


#Region "Get Local Database Object"

    Public Async Function GetErrorLogListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ErrorLogModel))
        ' Builds the predicate as name=value pairs joined by &; for example IncludeArchive True,
        ' Offset 40 and Take 20 give IncludeArchive=True&Offset=40&Take=20.
        Dim Predicate = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ErrorLogModel)("ErrorLog/GetErrorLogListAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetErrorLogAsync(ErrorLog As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ErrorLogModel))
        Dim Predicate = String.Format("ErrorLog={0}", ErrorLog)
        ' Unlike the list calls, this one uses the bare ErrorLog route with GetAsync and yields a
        ' single model.
        Return Await GetAsync(Of ErrorLogModel)("ErrorLog", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetErrorLogByUserIDAsync(UserID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ErrorLogModel))
        Dim Predicate = String.Format("UserID={0}", UserID)
        ' The GUID is written in its default hyphenated text form.
        Return Await GetListAsync(Of ErrorLogModel)("ErrorLog/GetErrorLogByUserIDAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetErrorLogByErrorLogAsync(ErrorLog As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ErrorLogModel))
        Dim Predicate = String.Format("ErrorLog={0}", ErrorLog)
        ' Same route pattern as the UserID list, filtered on the ErrorLog key instead.
        Return Await GetListAsync(Of ErrorLogModel)("ErrorLog/GetErrorLogByErrorLogAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Create/Update Local Database Object"

    Public Async Function UpdateErrorLogAsync(ErrorLogModel As ErrorLogModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' The model's changes are accepted only when the server reports success, so a failed
        ' update leaves the model state untouched for another attempt.
        Dim cmd = Await UpdateAsync("ErrorLog", ErrorLogModel, UseMaster).ConfigureAwait(False)

        'Reset the ModelState
        If cmd.Success Then ErrorLogModel.AcceptAllChanges()

        Return cmd
    End Function

#End Region

#Region "Get Local Database Object to Sync"

    Public Async Function GetErrorLogToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncErrorLogModel))
        ' Validation runs first so the local table exists at version 4; its ReplyObject, False
        ' when the table was just rebuilt, is passed on to GetToSyncAsync.
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        If pReply.Success Then
            Return Await GetToSyncAsync(Of syncErrorLogModel)("ErrorLog", pReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure comes back as an empty list reply that carries the validation
            ' error.
            Dim pListReply = New ServerLKModelListReplyContext(Of syncErrorLogModel)
            pListReply.SetError(pReply.ErrorContext, "")
            Return pListReply
        End If

    End Function



#End Region

#Region "Create/Update Local Database Object to Sync"

    Public Async Function UpdateErrorLogToSyncAsync(RecordInSync As Boolean, syncErrorLogModel As syncErrorLogModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' The single-record form wraps the model in a one-item list, so both forms share the same
        ' upsert path.
        Return Await UpdateErrorLogListToSyncAsync(RecordInSync, New List(Of syncErrorLogModel) From {syncErrorLogModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateErrorLogListToSyncAsync(RecordInSync As Boolean, syncErrorLogModels As List(Of syncErrorLogModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        If Not pReply.Success Then
            Return pReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' The three commands are built once and reused for every record, with their parameters
        ' cleared each time; the Finally block disposes them on every exit, including the early
        ' returns inside the loop.
        Dim cmdRecord As New SqliteCommand("Select [ErrorLog] from " & TableName & " where ErrorLog = @ErrorLog", LocalDatabaseConnection)
        cmdRecord.CommandType = CommandType.Text
        ' The update leaves RecordDeleted alone, so a row already flagged deleted stays flagged
        ' after an update, while the insert always writes RecordDeleted as 0.
        Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [ErrorLog] = @ErrorLog,[ErrorLogDsc] = @ErrorLogDsc,[Message] = @Message,[StaceTrace] = @StaceTrace,[MethodName] = @MethodName,[AdditionalInformation] = @AdditionalInformation,[DateTimeStamp] = @DateTimeStamp,[UserID] = @UserID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ErrorLog]= @ErrorLog", LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text
        Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([ErrorLog],[ErrorLogDsc],[Message],[StaceTrace],[MethodName],[AdditionalInformation],[DateTimeStamp],[UserID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ErrorLog,@ErrorLogDsc,@Message,@StaceTrace,@MethodName,@AdditionalInformation,@DateTimeStamp,@UserID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text
        Dim pSaveReply As New ServerReplyContext
        Try
            For Each syncErrorLog In syncErrorLogModels
                Dim pUpdatedRecord As Boolean = False

                ' On a new database the existence lookup is skipped and every record goes straight
                ' to the insert.
                If LocalDatabase.IsNewDatabase = False Then
                    cmdRecord.Parameters.Clear()
                    cmdRecord.Parameters.AddWithValue("@ErrorLog", syncErrorLog.ErrorLog.ToString)

                    Dim pFound As Boolean = False
                    Try
                        ' Only whether a row comes back matters; pFound turns True on the first
                        ' row read.
                        Using sdr = Await cmdRecord.ExecuteReaderAsync
                            Do While sdr.Read
                                pFound = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed lookup stops the whole batch; records written earlier in the
                        ' list are kept.
                        pSaveReply.Success = False
                        pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdRecord)
                        Return pSaveReply
                    End Try

                    If pFound Then
                        cmdUpdate.Parameters.Clear()
                        cmdUpdate.Parameters.AddWithValue("@ErrorLog", syncErrorLog.ErrorLog.ToString)
                        cmdUpdate.Parameters.AddWithValue("@ErrorLogDsc", syncErrorLog.ErrorLogDsc)
                        cmdUpdate.Parameters.AddWithValue("@Message", syncErrorLog.Message)
                        cmdUpdate.Parameters.AddWithValue("@StaceTrace", syncErrorLog.StaceTrace)
                        cmdUpdate.Parameters.AddWithValue("@MethodName", syncErrorLog.MethodName)
                        cmdUpdate.Parameters.AddWithValue("@AdditionalInformation", syncErrorLog.AdditionalInformation)
                        ' Dates are stored as text to the minute, so seconds are dropped; a time
                        ' of 14:05:59 is stored as 14:05.
                        cmdUpdate.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm}", syncErrorLog.DateTimeStamp))
                        ' A UserID without a value is bound through SetSQLiteNullable, which the
                        ' Guid type name tells how to convert it.
                        cmdUpdate.Parameters.AddWithValue("@UserID", SetSQLiteNullable(syncErrorLog.UserID, "Guid"))
                        cmdUpdate.Parameters.AddWithValue("@Archive", syncErrorLog.Archive)
                        ' RecordInSync True marks the row as matching the server, with no local
                        ' modification time and LastSyncDateTime set to now. False marks a local
                        ' change: ModifiedDateTime becomes now and LastSyncDateTime keeps the
                        ' model's value.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncErrorLog.LastSyncDateTime))
                        End If


                        Try
                            ' A failed update also ends the batch at once, with the command text
                            ' and parameters attached as extra information.
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            pSaveReply.Success = False
                            pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                            Return pSaveReply
                        End Try
                        pUpdatedRecord = True
                    End If
                End If

                ' Reached for new databases and for records that have no existing row.
                If Not pUpdatedRecord Then
                    cmdInsert.Parameters.Clear()
                    cmdInsert.Parameters.AddWithValue("@ErrorLog", syncErrorLog.ErrorLog.ToString)
                    cmdInsert.Parameters.AddWithValue("@ErrorLogDsc", syncErrorLog.ErrorLogDsc)
                    cmdInsert.Parameters.AddWithValue("@Message", syncErrorLog.Message)
                    cmdInsert.Parameters.AddWithValue("@StaceTrace", syncErrorLog.StaceTrace)
                    cmdInsert.Parameters.AddWithValue("@MethodName", syncErrorLog.MethodName)
                    cmdInsert.Parameters.AddWithValue("@AdditionalInformation", syncErrorLog.AdditionalInformation)
                    cmdInsert.Parameters.AddWithValue("@DateTimeStamp", String.Format("{0:yyyy-MM-dd HH:mm}", syncErrorLog.DateTimeStamp))
                    cmdInsert.Parameters.AddWithValue("@UserID", SetSQLiteNullable(syncErrorLog.UserID, "Guid"))
                    cmdInsert.Parameters.AddWithValue("@Archive", syncErrorLog.Archive)
                    ' The timestamp rule matches the update branch, so an inserted row and an
                    ' updated row carry the same sync state.
                    If RecordInSync Then
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncErrorLog.LastSyncDateTime))
                    End If

                    Try
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        pSaveReply.Success = False
                        pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                        ' Unlike the lookup and update failures, an insert failure leaves the loop
                        ' with Exit For and then still reaches the Finally and the return below.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Anything thrown outside the inner handlers is reported with the connection string as
            ' extra information instead of a command dump.
            pSaveReply.Success = False
            pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            pSaveReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabaseConnection.ConnectionString
        Finally
            cmdRecord.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        Return pSaveReply
    End Function

    Public Async Function DeleteErrorLogToSyncAsync(RecordInSync As Boolean, ErrorLog As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        If Not pReply.Success Then
            Return pReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim pSaveReply As New ServerReplyContext
        ' RecordInSync True removes the row outright. Otherwise it is only flagged RecordDeleted =
        ' 1, so it stays in the table while the lookups, which filter RecordDeleted = 0, hide it.
        ' A GUID with no matching row changes nothing and raises no error.
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [ErrorLog] = @ErrorLog", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ErrorLog", ErrorLog.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    pSaveReply.Success = False
                    pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ErrorLog] = @ErrorLog", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ErrorLog", ErrorLog.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    pSaveReply.Success = False
                    pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return pSaveReply
    End Function

    Public Async Function DeleteErrorLogListToSyncAsync(RecordInSync As Boolean, syncErrorLogGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        If Not pReply.Success Then
            Return pReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a comma-separated list of quoted GUID texts for the IN clause; two GUIDs give
        ' 'g1','g2', each in its hyphenated form.
        Dim plst = ""
        For Each sgd In syncErrorLogGuids
            If plst <> "" Then
                plst &= ","
            End If
            plst &= "'" & sgd.ToString & "'"
        Next

        Dim pSaveReply As New ServerReplyContext
        If RecordInSync Then
            ' Both branches act on all listed rows in one statement, either deleting them or
            ' flagging them, with the same RecordInSync rule as DeleteErrorLogToSyncAsync.
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [ErrorLog] In (" & plst & ")", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    pSaveReply.Success = False
                    pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ErrorLog] In (" & plst & ")", LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    pSaveReply.Success = False
                    pSaveReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    pSaveReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return pSaveReply
    End Function

#End Region

#Region "Get Local Database Object Lookup List"

    Public Async Function ErrorLogLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKErrorLogModel))
        Dim pListReply As New ServerLKModelListReplyContext(Of LKErrorLogModel)
        ' Validation happens before the SQL is built; if it fails, the code skips to the end and
        ' returns the validation error in the list reply.
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        If pReply.Success Then
            Dim sSQL As String = ""
            ' A sort order from GetLookupListSortOrder takes precedence; the default orders by
            ' description.
            Dim sOrderBy = GetLookupListSortOrder()
            If sOrderBy = "" Then
                sOrderBy = "order by" & " " & TableName & ".ErrorLogDsc"
            End If
            sSQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                sSQL &= " where " & TableName & ".RecordDeleted = 0 " & sOrderBy
            Else
                ' The caller's predicate is placed in parentheses so an OR inside it cannot bypass
                ' the RecordDeleted filter; for example Archive = 0 or UserID is null becomes
                ' where (Archive = 0 or UserID is null) and tblErrorLog.RecordDeleted = 0 order by
                ' tblErrorLog.ErrorLogDsc.
                sSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sOrderBy
            End If

            Using cmd As New SqliteCommand(sSQL, LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            pListReply.ModelList.Add(ReadLookup(sdr))
                        Loop
                        ' The return sits inside both Using blocks, so the reader and the command
                        ' are disposed after the list is filled.
                        Return pListReply
                    End Using
                Catch ex As Exception
                    pListReply.Success = False
                    pListReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    pListReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return pListReply
                End Try
            End Using
        End If
        ' Only reached when validation failed.
        pListReply.Success = False
        pListReply.ErrorContext = pReply.ErrorContext
        Return pListReply
    End Function

    Public Async Function ErrorLogLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKErrorLogModel))
        Dim pReply = ValidateLocalTable(UseMasterDatabase)

        If Not pReply.Success Then
            Return New ServerLKModelReplyContext(Of LKErrorLogModel) With {.Success = False, .ErrorContext = pReply.ErrorContext}
        End If

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim pListReply As New ServerLKModelReplyContext(Of LKErrorLogModel)
        ' The GUID text is formatted into the where clause in the same hyphenated form that is
        ' stored in ErrorLog.
        Using cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where ErrorLog = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    ' Each row overwrites Model, so the last row read wins; with no match Model is
                    ' never assigned and the reply still returns without an error set.
                    Do While sdr.Read
                        pListReply.Model = ReadLookup(sdr)
                    Loop
                    Return pListReply
                End Using
            Catch ex As Exception
                pListReply.Success = False
                pListReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                pListReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return pListReply
            End Try
        End Using

    End Function

    Public Async Function ErrorLogLookupByUserIDAsync(UserID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKErrorLogModel))
        Dim pListReply As New ServerModelListReplyContext(Of LKErrorLogModel)

        Dim pReply = ValidateLocalTable(UseMasterDatabase)
        If Not pReply.Success Then
            pListReply.Success = False
            pListReply.ErrorContext = pReply.ErrorContext
            Return pListReply
        End If

        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sSQL As String = ""
        Dim sOrderBy = GetLookupListSortOrder()
        If sOrderBy = "" Then
            ' Unlike ErrorLogLookupAsync, the default order here uses the unqualified column name
            ' ErrorLogDsc.
            sOrderBy = "order by" & " ErrorLogDsc"
        End If
        sSQL = Me.LookupSQL(UseMasterDatabase)
        ' The {0} stays in the SQL text and String.Format below fills it with the UserID GUID.
        sSQL &= " where UserID = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using cmd As New SqliteCommand(String.Format(sSQL, UserID), LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        pListReply.ModelList.Add(ReadLookup(sdr))
                    Loop
                    Return pListReply
                End Using
            Catch ex As Exception
                pListReply.Success = False
                pListReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                pListReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return pListReply
            End Try
        End Using

    End Function

    Public Async Function ErrorLogLookupByErrorLogAsync(ErrorLog As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKErrorLogModel))
        Dim pListReply As New ServerModelListReplyContext(Of LKErrorLogModel)

        Dim pReply = ValidateLocalTable(UseMasterDatabase)
        If Not pReply.Success Then
            pListReply.Success = False
            pListReply.ErrorContext = pReply.ErrorContext
            Return pListReply
        End If
        Dim TableName As String = "tblErrorLog"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sSQL As String = ""
        Dim sOrderBy = GetLookupListSortOrder()
        If sOrderBy = "" Then
            sOrderBy = "order by" & " ErrorLogDsc"
        End If
        sSQL = Me.LookupSQL(UseMasterDatabase)
        ' Filtering on the primary key means the list holds at most one row.
        sSQL &= " where ErrorLog = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using cmd As New SqliteCommand(String.Format(sSQL, ErrorLog), LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        pListReply.ModelList.Add(ReadLookup(sdr))
                    Loop
                    Return pListReply
                End Using
            Catch ex As Exception
                pListReply.Success = False
                pListReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                pListReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return pListReply
            End Try
        End Using

    End Function

#End Region

#Region "Create Server Database Log"

    ''' <summary>
    ''' Posts an error report to the server; UserID is added to the predicate only when it has a
    ''' value, so an empty predicate is sent otherwise.
    ''' </summary>
    Public Async Function WriteErrorLogAsync(ErrorContext As ErrorContext, UserID As System.Nullable(Of Guid), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Predicate = ""
        If UserID.HasValue Then
            ' The predicate begins with &, for example &UserID= followed by the hyphenated GUID.
            Predicate = String.Format("&UserID={0}", UserID.ToString)
        End If
        ' The inner context is cleared on the caller's own object before posting, so only the
        ' outer error is sent and the caller sees InnerErrorContext as Nothing afterwards.
        ErrorContext.InnerErrorContext = Nothing
        Return Await PostObjectAsync("ErrorLog/WriteErrorLogAsync", Predicate, ErrorContext, UseMaster)
    End Function


#End Region

#End Region
End Class
