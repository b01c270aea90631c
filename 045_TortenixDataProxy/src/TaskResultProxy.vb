' Keeps a local SQLite copy of task result lookup records in step with a remote service and serves
' lookups from that copy. Remote reads and updates go through the inherited generic helpers under
' a "TaskResult" route. Every method that runs local SQL first calls ValidateLocalTable, which
' creates or rebuilds the table at version 2 and records that version in tblSyncTables. Sync
' writes upsert incoming models. Deletes either remove rows or set RecordDeleted, and the lookup
' queries skip flagged rows and map each remaining row through ReadLookup. Each local method takes
' a flag that picks tblTaskResult or tblTaskResultMaster, so calls meant to touch the same rows
' must pass the same flag.
Imports Tortenix.DataProxy.ProxyHelper
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports Microsoft.Data.Sqlite

''' <summary>
''' Table access relies on the inherited LocalDatabase, while the remote calls rely on the inherited
''' GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. The table name is worked out
''' again inside each method from the master flag, so any new method must repeat the same two-way
''' choice.
''' </summary>
Public Class TaskResultProxy
    Inherits TortenixBaseProxy


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property, where the base helpers can read it for
    ''' remote calls; the parameterless constructor leaves it unset.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' This method makes sure the local table exists at the required version. ReplyObject is True
    ''' when the existing table was already valid and False when it was just created. Success is
    ''' False if reading the version, checking the table, dropping it or creating it fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, so a table already listed in ValidatedObjectList, or one
        ' found at the right version, reports True without any further work.
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim sTaskResultTableObjectName = "tblTaskResult"
        If UseMasterDatabase Then
            sTaskResultTableObjectName = "tblTaskResultMaster"
        End If

        ' ValidatedObjectList acts as a cache, so the version check and table check run only until
        ' a name has passed once. A name is added only at the end of this block, so any failed
        ' step returns early and the next call tries again.
        If Not LocalDatabase.ValidatedObjectList.Contains(sTaskResultTableObjectName) Then
            Dim RequiredVersionNo As Integer = 2

            ' The code treats a version of -1 as meaning tblSyncTables has no row for this table:
            ' further down that case inserts a row, and any other value updates the existing row.
            Dim tableVersionReply = LocalDatabase.GetLocalObjectVersionNo(sTaskResultTableObjectName)
            If Not tableVersionReply.Success Then
                Return tableVersionReply.asServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim tableExistsReply = LocalDatabase.TableExists(sTaskResultTableObjectName)
            ' A failed existence check is handed back unchanged instead of being copied into
            ' ReplyContext.
            If Not tableExistsReply.Success Then Return tableExistsReply


            ' Rebuilds when either the stored version differs from 2 or the table is missing. For
            ' example, version 1 with the table present gives drop, create, set VersionNo to 2,
            ' and reply False. Version -1 with no table gives create, insert a row with 2, and
            ' reply False. Version 2 with the table present skips the block and replies True.
            If tableVersionReply.ReplyObject <> RequiredVersionNo OrElse Not tableExistsReply.ReplyObject Then
                ' Drops only a table that exists, because dropping a missing table would fail. Any
                ' rows in the old table are lost and must come back through sync.
                If tableExistsReply.ReplyObject Then
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & sTaskResultTableObjectName & "")
                    If Not dropReply.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = dropReply.ErrorContext
                        Return ReplyContext
                    End If
                End If


                ' TaskResult holds the Guid as text and is the primary key, so each task result
                ' has at most one row. ReadLookup parses that text back with Guid.Parse.
                ' RecordDeleted backs the soft delete, and ModifiedDateTime and LastSyncDateTime
                ' are the nullable sync stamps written by UpdateTaskResultListToSyncAsync.
                Dim sqlCreateTable As New StringBuilder
                sqlCreateTable.AppendLine("CREATE TABLE " & sTaskResultTableObjectName & "(")
                sqlCreateTable.AppendLine("  [TaskResult] [text]  Not NULL Primary Key, ")
                sqlCreateTable.AppendLine("  [TaskResultDsc] [nvarchar]  Not NULL, ")
                sqlCreateTable.AppendLine("  [Colour] [nvarchar]  Not NULL, ")
                sqlCreateTable.AppendLine("  [PayTeacher] [bit]  Not NULL, ")
                sqlCreateTable.AppendLine("  [ChargeCustomer] [bit]  Not NULL, ")
                sqlCreateTable.AppendLine("  [MakeupRequired] [bit]  Not NULL, ")
                sqlCreateTable.AppendLine("  [Archive] [bit]  Not NULL, ")
                sqlCreateTable.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
                sqlCreateTable.AppendLine("  [AvailableOnline] [bit]  Not NULL, ")
                sqlCreateTable.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sqlCreateTable.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sqlCreateTable.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim createReply = LocalDatabase.ExecuteLocalSQL(sqlCreateTable.ToString)
                If Not createReply.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = createReply.ErrorContext
                    Return ReplyContext
                End If

                If tableVersionReply.ReplyObject = -1 Then
                    ' The literal 2 here and in the update below has to match RequiredVersionNo,
                    ' or the next check would see a mismatch and rebuild the table again.
                    createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTaskResultTableObjectName & "',2)")
                    If Not createReply.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = createReply.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & sTaskResultTableObjectName & "'")
                    If Not createReply.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = createReply.ErrorContext
                        Return ReplyContext
                    End If
                End If

                ' False tells callers such as GetTaskResultToSyncAsync that the table is new and
                ' empty, not merely validated.
                ReplyContext.ReplyObject = False
            End If

            LocalDatabase.ValidatedObjectList.Add(sTaskResultTableObjectName)
        End If

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Expects the reader to be on a row that has all nine named columns, as LookupSQL's Select *
    ''' gives. RecordDeleted and the two date columns are not mapped. Guid.Parse throws if the
    ''' TaskResult text is not a Guid, and the cast to Boolean throws if a bit column is null.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTaskResultModel
        Dim LKtaskresult = New LKTaskResultModel With {
            .TaskResult = Guid.Parse(CType(sdr("TaskResult"), String)),
            .TaskResultDsc = CType(sdr("TaskResultDsc"), String),
            .Colour = CType(sdr("Colour"), String),
            .PayTeacher = CType(sdr("PayTeacher"), Boolean),
            .ChargeCustomer = CType(sdr("ChargeCustomer"), Boolean),
            .MakeupRequired = CType(sdr("MakeupRequired"), Boolean),
            .Archive = CType(sdr("Archive"), Boolean),
            .ColourHex = CType(sdr("ColourHex"), String),
            .AvailableOnline = CType(sdr("AvailableOnline"), Boolean)
        }
        Return LKtaskresult
    End Function

    ''' <summary>
    ''' Returns a bare select with no where or order clause; TaskResultLookupAsync and
    ''' TaskResultLookupItemAsync append both, including the RecordDeleted filter.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim sTaskResultTableObjectName = "tblTaskResult"
        If UseMasterDatabase Then
            sTaskResultTableObjectName = "tblTaskResultMaster"
        End If
        Return "Select * from " & sTaskResultTableObjectName & ""
    End Function

    Public Async Function GetTaskResultListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TaskResultModel))
        ' Builds a query string from the arguments. The Boolean is formatted as True or False, so
        ' IncludeArchive=True&Offset=0&Take=50 is sent for the first page of 50 with archived rows
        ' included.
        Dim route = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetListAsync(Of TaskResultModel)("TaskResult/GetTaskResultListAsync", route, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTaskResultAsync(TaskResult As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TaskResultModel))
        ' The Guid is written in its default hyphenated form, as in
        ' TaskResult=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx.
        Dim route = String.Format("TaskResult={0}", TaskResult)
        Return Await GetAsync(Of TaskResultModel)("TaskResult", route, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTaskResultAsync(TaskResultModel As TaskResultModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync(Of TaskResultModel)("TaskResult", TaskResultModel, UseMaster).ConfigureAwait(False)
        ' Accepts the model's changes only after a successful update, so after a failure the model
        ' still holds its pending edits and can be sent again.
        If ReplyContext.Success Then
            TaskResultModel.AcceptAllChanges()
        End If
        Return ReplyContext
    End Function

    Public Async Function GetTaskResultToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTaskResultModel))
        Dim ReplyContext As ServerLKModelListReplyContext(Of syncTaskResultModel)

        ' Validation runs first so the local table exists before any sync rows are fetched. Its
        ' ReplyObject, True for an existing table and False for a newly created one, is passed on
        ' to GetToSyncAsync.
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then
            Return Await GetToSyncAsync(Of syncTaskResultModel)("TaskResult", validateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ReplyContext = New ServerLKModelListReplyContext(Of syncTaskResultModel)
            ReplyContext.SetError(validateReply.ErrorContext)
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateTaskResultToSyncAsync(RecordInSync As Boolean, syncTaskResultModel As syncTaskResultModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes share one code
        ' path and behave the same on failure.
        Return Await UpdateTaskResultListToSyncAsync(RecordInSync, New List(Of syncTaskResultModel) From {syncTaskResultModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateTaskResultListToSyncAsync(RecordInSync As Boolean, syncTaskResultModels As List(Of syncTaskResultModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext

        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then

            Dim sTaskResultTableObjectName = "tblTaskResult"
            If UseMasterDatabase Then
                sTaskResultTableObjectName = "tblTaskResultMaster"
            End If

            ' All three commands are built once and reused for every item, with their parameters
            ' cleared and re-added on each pass. They all run on the connection returned by
            ' LocalDatabaseConnection.
            Dim selectSQLiteCommand As SqliteCommand = New SqliteCommand("Select [TaskResult] from " & sTaskResultTableObjectName & " where TaskResult = @TaskResult", LocalDatabase.LocalDatabaseConnection())
            selectSQLiteCommand.CommandType = CommandType.Text
            ' The update leaves RecordDeleted alone, so a row already flagged as deleted keeps its
            ' flag when it is refreshed from sync. Only the insert sets RecordDeleted to 0.
            Dim updateSQLiteCommand As SqliteCommand = New SqliteCommand("Update " & sTaskResultTableObjectName & " Set [TaskResult] = @TaskResult,[TaskResultDsc] = @TaskResultDsc,[Colour] = @Colour,[PayTeacher] = @PayTeacher,[ChargeCustomer] = @ChargeCustomer,[MakeupRequired] = @MakeupRequired,[Archive] = @Archive,[ColourHex] = @ColourHex,[AvailableOnline] = @AvailableOnline,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TaskResult]= @TaskResult", LocalDatabase.LocalDatabaseConnection())
            updateSQLiteCommand.CommandType = CommandType.Text
            Dim insertSQLiteCommand As SqliteCommand = New SqliteCommand("Insert into " & sTaskResultTableObjectName & "([TaskResult],[TaskResultDsc],[Colour],[PayTeacher],[ChargeCustomer],[MakeupRequired],[Archive],[ColourHex],[AvailableOnline],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TaskResult,@TaskResultDsc,@Colour,@PayTeacher,@ChargeCustomer,@MakeupRequired,@Archive,@ColourHex,@AvailableOnline,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection())
            insertSQLiteCommand.CommandType = CommandType.Text

            ReplyContext = New ServerReplyContext

            Try

                ' An empty list skips the loop and returns the fresh reply with no SQL run.
                For Each syncTaskResult In syncTaskResultModels
                    Dim bTaskResultExistsLocally = False

                    ' For a new database the existence check is skipped, so the flag stays False
                    ' and every item is inserted.
                    If Not LocalDatabase.IsNewDatabase Then
                        selectSQLiteCommand.Parameters.Clear()

                        selectSQLiteCommand.Parameters.AddWithValue("@TaskResult", syncTaskResult.TaskResult.ToString)

                        Dim selectSQLiteDataReader As SqliteDataReader
                        Try
                            selectSQLiteDataReader = Await selectSQLiteCommand.ExecuteReaderAsync
                            Using (selectSQLiteDataReader)
                                ' Any returned row marks the Guid as present. The primary key
                                ' allows at most one row, so the loop reads at most once.
                                Do While selectSQLiteDataReader.Read
                                    bTaskResultExistsLocally = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectSQLiteCommand)

                            ' A failed lookup returns straight away. The Finally block still runs
                            ' on this Return and disposes all three commands.
                            Return ReplyContext
                        End Try
                    End If


                    If bTaskResultExistsLocally Then
                        updateSQLiteCommand.Parameters.Clear()

                        updateSQLiteCommand.Parameters.AddWithValue("@TaskResult", syncTaskResult.TaskResult.ToString)
                        updateSQLiteCommand.Parameters.AddWithValue("@TaskResultDsc", syncTaskResult.TaskResultDsc)
                        updateSQLiteCommand.Parameters.AddWithValue("@Colour", syncTaskResult.Colour)
                        updateSQLiteCommand.Parameters.AddWithValue("@PayTeacher", syncTaskResult.PayTeacher)
                        updateSQLiteCommand.Parameters.AddWithValue("@ChargeCustomer", syncTaskResult.ChargeCustomer)
                        updateSQLiteCommand.Parameters.AddWithValue("@MakeupRequired", syncTaskResult.MakeupRequired)
                        updateSQLiteCommand.Parameters.AddWithValue("@Archive", syncTaskResult.Archive)
                        updateSQLiteCommand.Parameters.AddWithValue("@ColourHex", syncTaskResult.ColourHex)
                        updateSQLiteCommand.Parameters.AddWithValue("@AvailableOnline", syncTaskResult.AvailableOnline)

                        ' RecordInSync True means the row now matches the server: ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks a local
                        ' change: ModifiedDateTime is set to now and the model's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync Then
                            updateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            ' The yyyy-MM-dd HH:mm format drops the seconds, so 14:05:02 and
                            ' 14:05:59 on the same day both store 14:05 and compare as equal.
                            updateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            updateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            updateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTaskResult.LastSyncDateTime))
                        End If

                        Try
                            Await updateSQLiteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateSQLiteCommand)

                            ' Exit For stops at the first failing row, so the rows after it are
                            ' not processed, and the error names the command that failed.
                            Exit For
                        End Try
                    Else
                        ' This is the insert path for rows not found locally. It mirrors the
                        ' update path parameter for parameter, so a column change has to be made
                        ' in both branches and in the create script.
                        insertSQLiteCommand.Parameters.Clear()

                        insertSQLiteCommand.Parameters.AddWithValue("@TaskResult", syncTaskResult.TaskResult.ToString)
                        insertSQLiteCommand.Parameters.AddWithValue("@TaskResultDsc", syncTaskResult.TaskResultDsc)
                        insertSQLiteCommand.Parameters.AddWithValue("@Colour", syncTaskResult.Colour)
                        insertSQLiteCommand.Parameters.AddWithValue("@PayTeacher", syncTaskResult.PayTeacher)
                        insertSQLiteCommand.Parameters.AddWithValue("@ChargeCustomer", syncTaskResult.ChargeCustomer)
                        insertSQLiteCommand.Parameters.AddWithValue("@MakeupRequired", syncTaskResult.MakeupRequired)
                        insertSQLiteCommand.Parameters.AddWithValue("@Archive", syncTaskResult.Archive)
                        insertSQLiteCommand.Parameters.AddWithValue("@ColourHex", syncTaskResult.ColourHex)
                        insertSQLiteCommand.Parameters.AddWithValue("@AvailableOnline", syncTaskResult.AvailableOnline)

                        If RecordInSync Then
                            insertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            insertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTaskResult.LastSyncDateTime))
                        End If

                        Try
                            Await insertSQLiteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertSQLiteCommand)

                            ' Stops the batch at the first insert failure, the same way the update
                            ' branch does.
                            Exit For
                        End Try
                    End If
                Next

            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Disposes the commands on every exit path, whether by normal loop end, Exit For,
                ' the early Return or an exception.
                selectSQLiteCommand.Dispose()
                updateSQLiteCommand.Dispose()
                insertSQLiteCommand.Dispose()
            End Try
        Else
            ' On a validation failure no commands are created, and the validation error becomes
            ' the reply.
            ReplyContext = validateReply.ToServerReplyContext
        End If

        Return ReplyContext
    End Function




    Public Async Function DeleteTaskResultToSyncAsync(RecordInSync As Boolean, TaskResult As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext

        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then

            Dim sTaskResultTableObjectName = "tblTaskResult"
            If UseMasterDatabase Then
                sTaskResultTableObjectName = "tblTaskResultMaster"
            End If

            ReplyContext = New ServerReplyContext

            ' RecordInSync True removes the row outright. False only sets RecordDeleted, so the
            ' row stays in the table but no longer appears in either lookup method.
            If RecordInSync Then
                Dim deleteSQLiteCommand As SqliteCommand
                deleteSQLiteCommand = New SqliteCommand("Delete from " & sTaskResultTableObjectName & " where [TaskResult] = @TaskResult", LocalDatabase.LocalDatabaseConnection())
                Using (deleteSQLiteCommand)
                    deleteSQLiteCommand.CommandType = CommandType.Text

                    ' The Guid is bound as text in its default format, the same form the sync
                    ' writes store, so the comparison matches the stored key.
                    deleteSQLiteCommand.Parameters.AddWithValue("@TaskResult", TaskResult.ToString)

                    Try
                        Await deleteSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQLiteCommand)
                    End Try
                End Using
            Else
                Dim deleteSQLiteCommand As SqliteCommand
                ' A soft delete on a Guid that has no local row changes nothing and still leaves
                ' the reply free of errors.
                deleteSQLiteCommand = New SqliteCommand("Update " & sTaskResultTableObjectName & " Set RecordDeleted = 1 where [TaskResult] = @TaskResult", LocalDatabase.LocalDatabaseConnection())
                Using (deleteSQLiteCommand)
                    deleteSQLiteCommand.CommandType = CommandType.Text

                    deleteSQLiteCommand.Parameters.AddWithValue("@TaskResult", TaskResult.ToString)

                    Try
                        Await deleteSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQLiteCommand)
                    End Try
                End Using
            End If
        Else
            ReplyContext = validateReply.ToServerReplyContext
        End If

        Return ReplyContext
    End Function

    Public Async Function DeleteTaskResultListToSyncAsync(RecordInSync As Boolean, syncTaskResultGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext

        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then

            Dim sTaskResultToPurgeTableObjectName = "tblTaskResult"
            If UseMasterDatabase Then
                sTaskResultToPurgeTableObjectName = "tblTaskResultMaster"
            End If

            ' Joins the Guids into a quoted, comma-separated list. For two Guids A and B the
            ' result is 'A','B', which is placed inside the In (...) clause.
            Dim sTaskResultList = ""
            For Each TaskResultGuid In syncTaskResultGuids
                If sTaskResultList <> "" Then
                    sTaskResultList += ","
                End If
                sTaskResultList += "'" & TaskResultGuid.ToString & "'"
            Next


            ReplyContext = New ServerReplyContext

            ' Applies the same choice as the single delete: a hard delete when in sync, otherwise
            ' a RecordDeleted flag on every listed row in one statement.
            If RecordInSync Then
                Dim deleteSQLiteCommand As SqliteCommand
                deleteSQLiteCommand = New SqliteCommand("Delete from " & sTaskResultToPurgeTableObjectName & " where [TaskResult] In (" & sTaskResultList & ")", LocalDatabase.LocalDatabaseConnection())
                Using (deleteSQLiteCommand)
                    deleteSQLiteCommand.CommandType = CommandType.Text

                    Try
                        Await deleteSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQLiteCommand)
                    End Try
                End Using
            Else
                Dim deleteSQLiteCommand As SqliteCommand
                ' Guids with no local row are simply not matched. Only an execution error makes
                ' the reply fail.
                deleteSQLiteCommand = New SqliteCommand("Update " & sTaskResultToPurgeTableObjectName & " Set RecordDeleted = 1 where [TaskResult] In (" & sTaskResultList & ")", LocalDatabase.LocalDatabaseConnection())
                Using (deleteSQLiteCommand)
                    deleteSQLiteCommand.CommandType = CommandType.Text

                    Try
                        Await deleteSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQLiteCommand)
                    End Try
                End Using
            End If
        Else
            ReplyContext = validateReply.ToServerReplyContext
        End If

        Return ReplyContext
    End Function


    Public Async Function TaskResultLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTaskResultModel))
        Dim ReplyContext = New ServerLKModelListReplyContext(Of LKTaskResultModel)

        ' The table name is chosen after validation, but it is only used once validation has
        ' succeeded.
        Dim tableValidateReply = ValidateLocalTable(UseMasterDatabase)

        Dim sTaskResultTableObjectName = "tblTaskResult"
        If UseMasterDatabase Then
            sTaskResultTableObjectName = "tblTaskResultMaster"
        End If

        If tableValidateReply.Success Then
            Dim sOrderByClause = ""
            ' A sort order from the inherited GetLookupListSortOrder wins. If it is empty, rows
            ' are ordered by description.
            sOrderByClause = GetLookupListSortOrder()

            If sOrderByClause = "" Then
                sOrderByClause = "order by " & sTaskResultTableObjectName & ".TaskResultDsc"
            End If

            Dim selectSQL As String = LookupSQL(UseMasterDatabase)
            ' A caller predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' deleted-row filter. For example, Archive = 0 or PayTeacher = 1 becomes (Archive = 0
            ' or PayTeacher = 1) and tblTaskResult.RecordDeleted = 0.
            If Predicate = "" Then
                selectSQL &= " where " & sTaskResultTableObjectName & ".RecordDeleted = 0 " & sOrderByClause
            Else
                selectSQL &= " where (" & Predicate & ") and " & sTaskResultTableObjectName & ".RecordDeleted = 0 " & sOrderByClause
            End If

            Dim selectSQLiteCommand As SqliteCommand = New SqliteCommand(selectSQL, LocalDatabase.LocalDatabaseConnection())
            Using (selectSQLiteCommand)
                selectSQLiteCommand.CommandType = CommandType.Text

                Dim selectSQLiteDataReader As SqliteDataReader
                Try
                    selectSQLiteDataReader = Await selectSQLiteCommand.ExecuteReaderAsync

                    Using selectSQLiteDataReader
                        Do While selectSQLiteDataReader.Read

                            ' Rows are added as they are read. If ReadLookup throws partway
                            ' through, the rows already mapped stay in ModelList even though
                            ' Success is set to False.
                            ReplyContext.ModelList.Add(ReadLookup(selectSQLiteDataReader))

                        Loop
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectSQLiteCommand)

                End Try
            End Using
        Else
            ' Only the validation error is copied here; ModelList is left as the reply was
            ' constructed.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = tableValidateReply.ErrorContext
        End If

        Return ReplyContext
    End Function

    Public Async Function TaskResultLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTaskResultModel))
        Dim ReplyContext As ServerLKModelReplyContext(Of LKTaskResultModel)

        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then

            Dim sTaskResultTableObjectName = "tblTaskResult"
            If UseMasterDatabase Then
                sTaskResultTableObjectName = "tblTaskResultMaster"
            End If

            ReplyContext = New ServerLKModelReplyContext(Of LKTaskResultModel)


            ' The Guid is placed in its default text form, matching how the sync writes store the
            ' key. Deleted rows are excluded, so a soft-deleted item is treated like a missing
            ' one.
            Dim selectSQL As String = String.Format(LookupSQL(UseMasterDatabase) & " where TaskResult = '{0}' and " & sTaskResultTableObjectName & ".RecordDeleted=0 ", ID.ToString)
            Dim selectSQLiteCommand As SqliteCommand = New SqliteCommand(selectSQL, LocalDatabase.LocalDatabaseConnection())
            Using (selectSQLiteCommand)
                selectSQLiteCommand.CommandType = CommandType.Text

                Dim selectSQLiteDataReader As SqliteDataReader
                Try
                    selectSQLiteDataReader = Await selectSQLiteCommand.ExecuteReaderAsync

                    Using selectSQLiteDataReader
                        ' The primary key allows at most one row. If nothing matches, Model is not
                        ' assigned here and Success is not set to False, so callers have to check
                        ' Model themselves.
                        Do While selectSQLiteDataReader.Read

                            ReplyContext.Model = ReadLookup(selectSQLiteDataReader)

                        Loop
                    End Using

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectSQLiteCommand)
                End Try
            End Using
        Else
            ' A validation failure builds a new reply that holds only the error and no Model.
            ReplyContext = New ServerLKModelReplyContext(Of LKTaskResultModel) With {.Success = False, .ErrorContext = validateReply.ErrorContext}
        End If

        Return ReplyContext
    End Function

End Class
