' Keeps exam records in two places: a remote service reached through the base proxy's helpers, and
' a local SQLite table named tblExamRecord, or tblExamRecordMaster when UseMasterDatabase is set.
' ValidateLocalTable has to run first so the local table exists at schema version 2. The sync
' methods then write server rows into that table with upserts and deletes. The lookup methods read
' it back through LookupSQL and ReadLookup, hiding rows whose RecordDeleted flag is 1. The remote
' methods build a query string and pass it to GetModelListAsync, GetModelAsync, UpdateModelAsync
' or GetToSyncAsync in the base class.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices

''' <summary>
''' Exam record proxy with two parts. Instance methods choose the local table from the inherited
''' UseMasterDatabase flag, so one instance always reads and writes one table. Remote calls depend
''' on the settings the constructors leave in the base class.
''' </summary>
Public Class ExamRecordProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        ' Leaves the API key, master flag and unauthorised-service flag at whatever the base
        ' constructor sets.
        MyBase.New()
    End Sub

    ''' <param name="UseUnauthorisedAPIService">Used to indicate that the proxy will be using unauthorised API services. Defaults to true.</param>
    ''' <param name="UseMaster">Allows access to a proxy directly against the master database. Defaults to false</param>
    ''' <remarks>Disabling the use of unauthorised API services will require an API key to be passed</remarks>
    Public Sub New(ByVal APIKey As String,
                   Optional ByVal UseMaster As Boolean = False,
                   Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        ' VB inserts an implicit call to the base's parameterless constructor before these
        ' assignments, so these values override the base defaults. With this overload the
        ' unauthorised service is on unless the caller turns it off.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Unlike the API-key overload, this one never sets APIKey, and it defaults
    ''' UseUnauthorisedAPIService to False instead of True.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        'This is to be used **ONLY** in API services that will be running off of the master database.
        'This should not be used when connecting to other devices
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' Result semantics: Success False means a check, the drop or a create statement failed, and
    ''' ErrorContext says which. Otherwise ReplyObject reports whether the table was kept (True) or
    ''' rebuilt (False).
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"

        Using Conn As New DatabaseConnection
            ' The schema version this code expects. If you raise it and change the create
            ' statements, every existing local table is dropped and rebuilt on the next call,
            ' which discards its rows.
            Dim VersionNo As Integer = 2
            ' The stored version is read before existence is checked. A failure here is converted
            ' into a Boolean reply with ReplyObject False and returned as is.
            Dim sdr = LocalDatabase.GetLocalObjectVersionNo(TempTable, Conn.Connection)
            If sdr.Success = False Then
                result = sdr.AsServerObjectReplyContext(False)
                Return result
            End If

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TempTable, Conn.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Rebuild happens when the version differs or the table is missing. For example,
            ' stored version 1 with the table present means drop and create. Version 2 with no
            ' table means create only. Version 2 with the table present skips the block and keeps
            ' ReplyObject True.
            If sdr.ReplyObject <> VersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject Then
                    ' The drop runs only when the table exists, because a plain SQLite DROP TABLE
                    ' fails on a missing table.
                    Dim resultTemp = LocalDatabase.ExecuteLocalSQL("Drop table " & TempTable & "", Conn.Connection)
                    If resultTemp.Success = False Then
                        result.Success = False
                        result.ErrorContext = resultTemp.ErrorContext
                        Return result
                    End If
                End If

                ' The master flag is passed on so the statements target the same table name chosen
                ' above. They run in list order on this connection, and the first failure stops
                ' the loop with its error.
                Dim CreateStatements As List(Of String) = ExamRecordModel.GetCreateSQLite(UseMasterDatabase)
                For Each createStatement In CreateStatements
                    Dim createResult = LocalDatabase.ExecuteLocalSQL(createStatement, Conn.Connection)
                    If createResult.Success = False Then
                        result.Success = False
                        result.ErrorContext = createResult.ErrorContext
                        Return result
                    End If
                Next
                ' ReplyObject False tells the caller the table was just created and is empty. True
                ' means an existing version 2 table was kept. Failures of the version or existence
                ' checks, the drop or a create statement return early instead, with Success False.
                result.ReplyObject = False

            End If
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Maps one row of LookupSQL's Select * into the lookup model, so the column names here must
    ''' match the table the create statements build. Shared, so it needs no proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamRecordModel
        Dim model As New LKExamRecordModel
        ' Key columns are stored as GUID text, written with Guid.ToString by the sync methods, and
        ' parsed back here. A value that is not a valid GUID throws, and ExamRecordLookupAsync
        ' catches that and reports it.
        model.ExamRecord = Guid.Parse(sdr("ExamRecord"))
        model.PupilID = Guid.Parse(sdr("PupilID"))
        model.ExamCode = sdr("ExamCode")
        model.DatePassed = sdr("DatePassed")
        ' Optional foreign keys go through ReadSQLiteNullable with the "Guid" tag, so a NULL
        ' column becomes an empty nullable instead of a parse error.
        model.TuitionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TuitionApplicant"), "Guid")
        model.GroupMemberID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupMemberID"), "Guid")
        model.ExamSessionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamSessionApplicant"), "Guid")
        model.ExamBoard = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoard"), "Guid")
        model.ExamBoardGrade = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGrade"), "Guid")
        model.ExamBoardSubject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoardSubject"), "Guid")
        model.LevelAchieved = sdr("LevelAchieved")
        model.TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid")
        model.Activity = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Activity"), "Guid")
        model.Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid")
        model.Notes = sdr("Notes")

        Return model
    End Function

    Public Function LookupSQL() As String
        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"
        ' Returns only the select. ExamRecordLookupAsync appends the where and order by clauses,
        ' so this string must not end in its own where clause.
        Return "Select * from " & TempTable & ""
    End Function

    Public Async Function SelectByPupilAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecord_SelectByPupilModel))
        ' Uses its own endpoint and a different model type from the GetExamRecordModelListBy
        ' methods, although the search text has the same layout.
        Dim rSearch As String = $"PupilID={PupilID}"
        Return Await GetModelListAsync(Of ExamRecord_SelectByPupilModel)("ExamRecord/SelectByPupil", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByExamBoardSubjectAsync(ExamBoardSubject As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        ' The search is the field name, an equals sign and the GUID in its default hyphenated
        ' form, for example "ExamBoardSubject=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx". The other
        ' GetExamRecordModelListBy methods use the same layout.
        Dim rSearch As String = $"ExamBoardSubject={ExamBoardSubject}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByExamBoardSubject", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"GroupMemberID={GroupMemberID}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByGroupMemberID", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"PupilID={PupilID}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByPupilID", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"Subject={Subject}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListBySubject", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"TeacherID={TeacherID}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByTeacherID", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"TuitionApplicant={TuitionApplicant}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByTuitionApplicant", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamRecordModelAsync(ExamRecordModel As ExamRecordModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after the server reports success. On failure the model keeps
        ' its change tracking, so the same call can be retried.
        Dim result = Await UpdateModelAsync(Of ExamRecordModel)("ExamRecord", ExamRecordModel).ConfigureAwait(False)
        If result.Success Then ExamRecordModel.AcceptAllChanges()
        Return result
    End Function

    Public Async Function UpdateExamRecordModelListAsync(ExamRecordModels As List(Of ExamRecordModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new ServerReplyContext without contacting the server.
        If ExamRecordModels.Count > 0 Then
            ' Only rows that are added, modified or deleted are sent. If the list has rows but
            ' none are pending, the server is still called with an empty list.
            Dim pendingUpdates As List(Of ExamRecordModel) = ExamRecordModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList()
            Dim result = Await UpdateModelListAsync(Of ExamRecordModel)("ExamRecord", pendingUpdates).ConfigureAwait(False)
            Dim serverReply As ServerReplyContext = result
            If serverReply.Success Then
                ' Change tracking is cleared only on the rows that were sent, and only after the
                ' whole batch succeeded.
                For Each ExamRecord In pendingUpdates
                    ExamRecord.AcceptAllChanges()
                Next
            End If
            Return serverReply
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function GetExamRecordToSyncAsync(LastSyncDateTime As DateTime,
                                                  Offset As Integer,
                                                  Take As Integer,
                                                  CustomerID As Guid,
                                                  Owner As Guid,
                                                  SyncSplitMode As SyncSplitModeEnum
                                                  ) As Task(Of ServerLKModelListReplyContext(Of ExamRecordModel))
        ' Paging is done by the server: Offset rows are skipped and at most Take are returned,
        ' filtered by the last sync time, customer, owner and split mode. Rows are returned
        ' untouched; writing them locally is done separately by UpdateExamRecordListToSyncAsync.
        Return Await GetToSyncAsync(Of ExamRecordModel)("ExamRecord",
                                                       LastSyncDateTime,
                                                       Offset,
                                                       Take,
                                                       CustomerID,
                                                       Owner,
                                                       SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamRecordToSyncAsync(RecordInSync As Boolean,
                                                         ExamRecordModel As ExamRecordModel
                                                        ) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes share one
        ' transaction and error path.
        Return Await UpdateExamRecordListToSyncAsync(RecordInSync, New List(Of ExamRecordModel) From {ExamRecordModel})
    End Function

    Public Async Function UpdateExamRecordListToSyncAsync(RecordInSync As Boolean,
                                                         ExamRecordModels As List(Of ExamRecordModel)
                                                        ) As Task(Of ServerReplyContext)
        ' Returned unchanged when every record is written. Each error path sets Success False and
        ' an ErrorContext on it.
        Dim result As New ServerReplyContext
        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"
        Using Conn As New DatabaseConnection
            ' One transaction covers the whole batch. The True argument asks Microsoft.Data.Sqlite
            ' for a deferred transaction, so the lock is taken at the first statement.
            Using Transaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                Dim commandText As String
                Dim InsertCommand As SqliteCommand
                Dim UpdateCommand As SqliteCommand
                ' Despite its variable name, this command is only an existence probe by primary
                ' key. The three commands are built once here and reused for each record, with
                ' parameters cleared before each use.
                commandText = "Select [ExamRecord] from " & TempTable & " where ExamRecord = @ExamRecord"
                InsertCommand = New SqliteCommand(commandText, Conn.Connection, Transaction)
                With InsertCommand
                    .CommandType = CommandType.Text
                End With
                ' The update leaves RecordDeleted alone, so a row already flagged as deleted stays
                ' hidden from lookups even after it is refreshed.
                commandText = "Update " & TempTable & " Set [ExamRecord] = @ExamRecord,[PupilID] = @PupilID,[ExamCode] = @ExamCode,[DatePassed] = @DatePassed,[TuitionApplicant] = @TuitionApplicant,[GroupMemberID] = @GroupMemberID,[ExamSessionApplicant] = @ExamSessionApplicant,[ExamBoard] = @ExamBoard,[ExamBoardGrade] = @ExamBoardGrade,[ExamBoardSubject] = @ExamBoardSubject,[LevelAchieved] = @LevelAchieved,[TeacherID] = @TeacherID,[Activity] = @Activity,[Subject] = @Subject,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamRecord]= @ExamRecord"
                UpdateCommand = New SqliteCommand(commandText, Conn.Connection, Transaction)
                With UpdateCommand
                    .CommandType = CommandType.Text
                End With
                ' New rows always start with RecordDeleted 0, so they appear in lookups at once.
                commandText = "Insert into " & TempTable & "([ExamRecord],[PupilID],[ExamCode],[DatePassed],[TuitionApplicant],[GroupMemberID],[ExamSessionApplicant],[ExamBoard],[ExamBoardGrade],[ExamBoardSubject],[LevelAchieved],[TeacherID],[Activity],[Subject],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamRecord,@PupilID,@ExamCode,@DatePassed,@TuitionApplicant,@GroupMemberID,@ExamSessionApplicant,@ExamBoard,@ExamBoardGrade,@ExamBoardSubject,@LevelAchieved,@TeacherID,@Activity,@Subject,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)"
                Dim InsertRecordCommand As SqliteCommand = New SqliteCommand(commandText, Conn.Connection, Transaction)
                With InsertRecordCommand
                    .CommandType = CommandType.Text
                End With
                Try
                    ' Each record is an upsert: probe, then update if found or insert if not. Two
                    ' records with the same key in one batch give an insert and then an update,
                    ' because the probe runs inside the same transaction and sees the first write.
                    For Each ExamRecord In ExamRecordModels
                        Dim rowInserted As Boolean = False
                        With InsertCommand
                            .Parameters.Clear()
                            .Parameters.AddWithValue("@ExamRecord", ExamRecord.ExamRecord.ToString)
                            Try
                                ' rowInserted ends True when the probe returns any row, which
                                ' means the row is already stored locally. The name is misleading:
                                ' True here sends the record to the update branch.
                                Using sdr As SqliteDataReader = Await .ExecuteReaderAsync
                                    While sdr.Read
                                        rowInserted = True
                                    End While
                                End Using
                            Catch ex As Exception
                                ' Returning here leaves the Using block without Commit, so
                                ' disposing the transaction rolls back the records already written
                                ' in this batch. The same happens on the other failure paths
                                ' below.
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return result
                            End Try
                        End With
                        If rowInserted Then
                            With UpdateCommand
                                .Parameters.Clear()
                                Try
                                    .Parameters.AddWithValue("@ExamRecord", ExamRecord.ExamRecord.ToString)
                                    .Parameters.AddWithValue("@PupilID", ExamRecord.PupilID.ToString)
                                    .Parameters.AddWithValue("@ExamCode", ExamRecord.ExamCode)
                                    ' DatePassed goes through ToLocalTime, which treats
                                    ' Unspecified kinds as UTC, and is stored as text in the form
                                    ' yyyy-MM-dd HH:mm:ss.fff. That fixed-width layout lets SQLite
                                    ' text comparisons order the values by time.
                                    .Parameters.AddWithValue("@DatePassed", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamRecord.DatePassed.ToLocalTime))
                                    .Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(ExamRecord.TuitionApplicant, "Guid"))
                                    .Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(ExamRecord.GroupMemberID, "Guid"))
                                    .Parameters.AddWithValue("@ExamSessionApplicant", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamSessionApplicant, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoard", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoard, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoardGrade", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoardGrade, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoardSubject", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoardSubject, "Guid"))
                                    .Parameters.AddWithValue("@LevelAchieved", ExamRecord.LevelAchieved)
                                    .Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(ExamRecord.TeacherID, "Guid"))
                                    .Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(ExamRecord.Activity, "Guid"))
                                    .Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(ExamRecord.Subject, "Guid"))
                                    .Parameters.AddWithValue("@Notes", ExamRecord.Notes)
                                    ' RecordInSync True means the data came from the server:
                                    ' ModifiedDateTime is cleared and LastSyncDateTime is stamped
                                    ' with the current local time. False records a local edit:
                                    ' ModifiedDateTime is set to now and the model's own
                                    ' LastSyncDateTime is kept, with no time zone conversion.
                                    If RecordInSync Then
                                        .Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        .Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    Else
                                        .Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        .Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamRecord.LastSyncDateTime))
                                    End If
                                    Await .ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    result.Success = False
                                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                    Return result
                                End Try
                            End With
                        Else
                            ' Mirrors the update branch parameter for parameter, so a column added
                            ' to one statement must also be added here and to the other branch.
                            With InsertRecordCommand
                                Try
                                    .Parameters.Clear()
                                    .Parameters.AddWithValue("@ExamRecord", ExamRecord.ExamRecord.ToString)
                                    .Parameters.AddWithValue("@PupilID", ExamRecord.PupilID.ToString)
                                    .Parameters.AddWithValue("@ExamCode", ExamRecord.ExamCode)
                                    .Parameters.AddWithValue("@DatePassed", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamRecord.DatePassed.ToLocalTime))
                                    .Parameters.AddWithValue("@TuitionApplicant", CoreFunctions.SetSQLiteNullable(ExamRecord.TuitionApplicant, "Guid"))
                                    .Parameters.AddWithValue("@GroupMemberID", CoreFunctions.SetSQLiteNullable(ExamRecord.GroupMemberID, "Guid"))
                                    .Parameters.AddWithValue("@ExamSessionApplicant", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamSessionApplicant, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoard", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoard, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoardGrade", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoardGrade, "Guid"))
                                    .Parameters.AddWithValue("@ExamBoardSubject", CoreFunctions.SetSQLiteNullable(ExamRecord.ExamBoardSubject, "Guid"))
                                    .Parameters.AddWithValue("@LevelAchieved", ExamRecord.LevelAchieved)
                                    .Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(ExamRecord.TeacherID, "Guid"))
                                    .Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(ExamRecord.Activity, "Guid"))
                                    .Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(ExamRecord.Subject, "Guid"))
                                    .Parameters.AddWithValue("@Notes", ExamRecord.Notes)
                                    If RecordInSync Then
                                        .Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        .Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    Else
                                        .Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        .Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamRecord.LastSyncDateTime))
                                    End If

                                    Await .ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    result.Success = False
                                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertRecordCommand)
                                    Return result
                                End Try
                            End With
                        End If
                    Next
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This outer handler catches failures outside the per-command handlers, such
                    ' as an error while iterating the list, and records the connection string in
                    ' place of a command text.
                    result.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return result
                End Try
                ' Commit is reached only after every record has been probed and written without
                ' error, so the batch is all or nothing.
                Transaction.Commit()
            End Using
        End Using
        Return result
    End Function

    Public Async Function DeleteExamRecordToSyncAsync(RecordInSync As Boolean,
                                                         ExamRecord As Guid
                                                         ) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"
        Using Conn As New DatabaseConnection
            Using Transaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                Dim commandText As String
                ' Records that are in sync are removed outright. Otherwise the row is kept with
                ' RecordDeleted set to 1, so it stays in the table while ExamRecordLookupAsync no
                ' longer returns it. A key that matches no row changes nothing and reports no
                ' error.
                If RecordInSync Then
                    commandText = "Delete from " & TempTable & " where [ExamRecord] = @ExamRecord"
                    Using DeleteCommand As New SqliteCommand(commandText, Conn.Connection, Transaction)
                        With DeleteCommand
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@ExamRecord", ExamRecord.ToString)
                                Await .ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' The failure is recorded in result without returning early, so
                                ' the method goes on to the Commit line below.
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                            End Try
                        End With
                    End Using
                Else
                    commandText = "Update " & TempTable & " Set RecordDeleted = 1 where [ExamRecord] = @ExamRecord"
                    Using FlagDeletedCommand As New SqliteCommand(commandText, Conn.Connection, Transaction)
                        With FlagDeletedCommand
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@ExamRecord", ExamRecord.ToString)
                                Await .ExecuteNonQueryAsync()
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(FlagDeletedCommand)
                            End Try
                        End With
                    End Using

                End If
                Transaction.Commit()
            End Using
        End Using
        Return result
    End Function

    Public Async Function DeleteExamRecordListToSyncAsync(RecordInSync As Boolean,
                                                         syncExamRecordGuids As List(Of Guid)
                                                         ) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"
        Dim IDList As String = ""
        ' Joins the keys into quoted text, for example two GUIDs become 'first-guid','second-guid'
        ' inside In ( ). ToString gives the same hyphenated form the sync methods store, so the
        ' text comparison matches. An empty list yields In (), which SQLite accepts and matches no
        ' rows.
        For Each syncExamRecord In syncExamRecordGuids
            If IDList <> "" Then IDList &= ","
            IDList &= "'" & syncExamRecord.ToString & "'"
        Next
        Using Conn As New DatabaseConnection
            Using Transaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                Dim commandText As String
                If RecordInSync Then
                    ' The keys are written into the SQL text instead of bound as parameters, so
                    ' the whole batch is one statement and one round trip.
                    commandText = "Delete from " & TempTable & " where [ExamRecord] In (" & IDList & ")"
                    Using DeleteCommand As New SqliteCommand(commandText, Conn.Connection, Transaction)
                        With DeleteCommand
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync()
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                            End Try
                        End With
                    End Using
                Else
                    ' Same flagging as the single-key version, applied to every listed key in one
                    ' UPDATE.
                    commandText = "Update " & TempTable & " Set RecordDeleted = 1 where [ExamRecord] In (" & IDList & ")"
                    Using FlagDeletedCommand As New SqliteCommand(commandText, Conn.Connection, Transaction)
                        With FlagDeletedCommand
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync()
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(FlagDeletedCommand)
                            End Try
                        End With
                    End Using

                End If
                Transaction.Commit()
            End Using
        End Using
        Return result
    End Function

    Public Async Function ExamRecordLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim result = New ServerLKModelListReplyContext(Of LKExamRecordModel)
        Dim ModelList As New List(Of LKExamRecordModel)

        Dim TempTable As String = "tblExamRecord"
        If UseMasterDatabase Then TempTable &= "Master"
        Dim dataReaderClause As String = ""
        ' GetLookupListSortOrder comes from the base class. When it returns an empty string, rows
        ' are ordered by PupilID of the current table.
        Dim orderByClause As String = GetLookupListSortOrder()
        If orderByClause = "" Then orderByClause = "order by " & TempTable & ".PupilID"

        dataReaderClause = LookupSQL()

        ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot bypass
        ' the deleted filter. For example, "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
        ' tblExamRecord.RecordDeleted = 0 order by tblExamRecord.PupilID".
        If Predicate = "" Then
            dataReaderClause &= " where " & TempTable & ".RecordDeleted = 0 " & orderByClause
        Else
            dataReaderClause &= " where (" & Predicate & ") and " & TempTable & ".RecordDeleted = 0 " & orderByClause
        End If

        Using Conn As New DatabaseConnection
            ' This command is created without a transaction and only reads.
            Using cmd = New SqliteCommand(dataReaderClause, Conn.Connection)
                Try
                    With cmd
                        .CommandType = CommandType.Text
                    End With

                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped by ReadLookup. A bad GUID or conversion on any
                            ' row jumps to the catch, and the rows read so far are discarded.
                            ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after all rows are read. On failure the reply
                    ' keeps its initial ModelList together with Success False and the command
                    ' text.
                    result.ModelList = ModelList
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return result
    End Function

    Public Async Function ExamRecordLookupItemAsync(ExamRecord As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamRecordModel))
        Dim result As New ServerLKModelReplyContext(Of LKExamRecordModel)
        ' The predicate qualifies the column with the same table name that ExamRecordLookupAsync
        ' selects from. The GUID is formatted into quoted text to match the stored form.
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Dim lookupResult = Await ExamRecordLookupAsync(String.Format(TempTable & ".ExamRecord = '{0}'", ExamRecord))
        If lookupResult.Success Then
            ' A missing key still reports success, with Model set to Nothing by FirstOrDefault.
            ' Callers must check Model as well as Success.
            result.Model = lookupResult.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied over. The empty string is passed as SetError's
            ' second argument.
            result.SetError(lookupResult.ErrorContext, "")
        End If
        Return result
    End Function

    Public Async Function ExamRecordLookupByActivityAsync(Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))

        ' Each of the ExamRecordLookupBy methods builds the predicate "table.Column = 'guid'" and
        ' relies on ExamRecordLookupAsync for the deleted filter and sort. Because the argument is
        ' a non-nullable Guid, rows whose column is NULL are never returned by these methods.
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.Activity = '{1}'", TempTable, Activity))
    End Function

    Public Async Function ExamRecordLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.ExamBoard = '{1}'", TempTable, ExamBoard))
    End Function

    Public Async Function ExamRecordLookupByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.ExamBoardGrade = '{1}'", TempTable, ExamBoardGrade))
    End Function

    Public Async Function ExamRecordLookupByExamSessionApplicantAsync(ExamSessionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.ExamSessionApplicant = '{1}'", TempTable, ExamSessionApplicant))
    End Function

    Public Async Function ExamRecordLookupByExamBoardSubjectAsync(ExamBoardSubject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.ExamBoardSubject = '{1}'", TempTable, ExamBoardSubject))
    End Function

    Public Async Function ExamRecordLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.GroupMemberID = '{1}'", TempTable, GroupMemberID))
    End Function

    Public Async Function ExamRecordLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.PupilID = '{1}'", TempTable, PupilID))
    End Function

    Public Async Function ExamRecordLookupBySubjectAsync(Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.Subject = '{1}'", TempTable, Subject))
    End Function

    Public Async Function ExamRecordLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.TeacherID = '{1}'", TempTable, TeacherID))
    End Function

    Public Async Function ExamRecordLookupByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamRecordModel))
        Dim TempTable As String = If(Me.UseMasterDatabase, "tblExamRecordMaster", "tblExamRecord")
        Return Await ExamRecordLookupAsync(String.Format("{0}.TuitionApplicant = '{1}'", TempTable, TuitionApplicant))
    End Function

    Public Async Function GetExamRecordModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        ' VB formats the Boolean as True or False, so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000". Offset and Take page through the server's
        ' list.
        Dim rSearch As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelList", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelAsync(ExamRecord As Guid) As Task(Of ServerModelReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"ExamRecord={ExamRecord}"
        ' Unlike the list endpoints, this calls the bare "ExamRecord" resource through
        ' GetModelAsync and expects a single model keyed by the record GUID.
        Return Await GetModelAsync(Of ExamRecordModel)("ExamRecord", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByActivityAsync(Activity As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"Activity={Activity}"
        ' Follows the same search layout as the other GetExamRecordModelListBy methods. Each
        ' endpoint name is the resource path plus the method name without the Async suffix.
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByActivity", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"ExamBoard={ExamBoard}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByExamBoard", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"ExamBoardGrade={ExamBoardGrade}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByExamBoardGrade", rSearch).ConfigureAwait(False)
    End Function

    Public Async Function GetExamRecordModelListByExamSessionApplicantAsync(ExamSessionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim rSearch As String = $"ExamSessionApplicant={ExamSessionApplicant}"
        Return Await GetModelListAsync(Of ExamRecordModel)("ExamRecord/GetExamRecordModelListByExamSessionApplicant", rSearch).ConfigureAwait(False)
    End Function

End Class
