' Gives clients access to audition applicant item records in two ways: remote calls through the
' inherited base-proxy helpers, and a local SQLite table used for lookups and sync.
' UseMasterDatabase, set by the constructors, picks tblAuditionApplicantItem or the same name with
' "Master" added for every local statement. ValidateLocalTable creates or rebuilds that table. The
' sync methods then write server records into it, with RecordInSync deciding the timestamps and
' whether a delete is hard or soft. The lookup methods read back only rows whose RecordDeleted is
' 0, through ReadLookup. Local methods report SQL failures through the reply's Success flag and
' ErrorContext instead of throwing.
Imports Tortenix.Xperios.Core
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Text.Json

''' <summary>
''' Inherits TortenixBaseProxy, which supplies GetModelListAsync, GetModelAsync, UpdateModelAsync,
''' UpdateModelListAsync, GetToSyncAsync and GetLookupListSortOrder, as well as the
''' UseMasterDatabase, UseUnauthorisedAPIService and APIKey settings that the constructors assign.
''' </summary>
Public Class AuditionApplicantItemProxy
Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves all inherited settings at whatever values the base class starts them with.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Sets all three inherited settings. When UseUnauthorisedAPIService is omitted it defaults to
    ''' True here but to False in the overload without a key, so the two overloads behave
    ''' differently unless the flag is passed explicitly.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Leaves APIKey unassigned and defaults UseUnauthorisedAPIService to False. It suits callers
    ''' that only need the local table choice or authorised calls.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version and nothing
    ''' was changed. It returns False when the table had to be created or rebuilt, which tells the
    ''' caller the local table is now empty. Example: version 1 with the table present gives True;
    ''' version 0 with the table present drops it, recreates it and gives False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim errorReply As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        Dim tableName As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then tableName &= "Master"
        Using dc As New DatabaseConnection()
            ' Schema version this code expects. Raising it makes every existing local table
            ' compare unequal on its next validation, and because the drop runs before the create,
            ' the rows in those tables are lost.
            Dim CURRENTMAJORVERSIONNO As Integer = 1
            Dim localVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, dc.Connection)
            If Not localVersionNo.Success Then
                ' Carries the version-lookup error over into a Boolean reply whose ReplyObject is
                ' False, so the caller sees the original error context.
                errorReply = localVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return errorReply
            End If
            Dim ct As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, dc.Connection)
            If Not ct.Success Then Return ct
            ' A rebuild happens when the version differs or when the table is missing. A missing
            ' table that still reports version 1 is therefore created, and a present table at
            ' version 2 is dropped and recreated.
            If localVersionNo.ReplyObject <> CURRENTMAJORVERSIONNO OrElse Not ct.ReplyObject Then ' Major No Change
                ' Drops only when the table exists, because dropping an absent table would make
                ' the statement fail.
                If ct.ReplyObject Then
                    ' On failure, ReplyObject keeps its initial True while Success becomes False,
                    ' so callers must check Success before they read ReplyObject.
                    Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dc.Connection)
                    If Not dropReply.Success Then
                        errorReply.Success = False
                        errorReply.ErrorContext = dropReply.ErrorContext
                        Return errorReply
                    End If
                End If
                ' The create script can hold several statements, run in order. The first failure
                ' returns at once and the remaining statements are not run.
                For Each sqlLine As String In AuditionApplicantItemModel.GetCreateSQLite(UseMasterDatabase)
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlLine, dc.Connection)
                    If Not createReply.Success Then
                        errorReply.Success = False
                        errorReply.ErrorContext = createReply.ErrorContext
                        Return errorReply
                    End If
                Next
                ' Reached only after every create statement has succeeded.
                errorReply.ReplyObject = False
            End If
        End Using
        Return errorReply
    End Function
    ''' <summary>
    ''' Shared row mapper used by AuditionApplicantItemLookupAsync. The three key columns go through
    ''' Guid.Parse and must hold GUID text, such as the strings the sync upsert writes with
    ''' ToString. The optional GUID columns go through ReadSQLiteNullable. ExamYear,
    ''' CurrentlyLearningAt and CurrentTeacherName are converted directly with CInt and CStr, so
    ''' those columns need non-null values for the read to succeed. Any exception here surfaces
    ''' inside the caller's Try block.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionApplicantItemModel
        Return New LKAuditionApplicantItemModel() With {
            .AuditionApplicantItem = Guid.Parse(sdr("AuditionApplicantItem")),
            .AuditionApplicant = Guid.Parse(sdr("AuditionApplicant")),
            .AuditionItem = Guid.Parse(sdr("AuditionItem")),
            .Genre = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Genre"), "Guid"),
            .Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid"),
            .ExamBoard = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoard"), "Guid"),
            .ExamBoardGrade = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGrade"), "Guid"),
            .ExamBoardGradeCurrentEstimate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGradeCurrentEstimate"), "Guid"),
            .ExamYear = CInt(sdr("ExamYear")),
            .LearningDuration = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LearningDuration"), "Guid"),
            .CurrentlyLearningAt = CStr(sdr("CurrentlyLearningAt")),
            .CurrentTeacherName = CStr(sdr("CurrentTeacherName"))
        }
    End Function
    ''' <summary>
    ''' Returns only the unfiltered select. AuditionApplicantItemLookupAsync appends the where and
    ''' order by clauses, so for the non-master table the final text begins "Select * from
    ''' tblAuditionApplicantItem where ...".
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sqlSelectLookup As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then sqlSelectLookup &= "Master"
        Return "Select * from " & sqlSelectLookup & ""
    End Function
    ''' <summary>
    ''' String.Format on a Guid produces its hyphenated 36-character lowercase form, so the query
    ''' becomes "Genre=" followed by that text. The route and query are handed to the inherited
    ''' GetModelListAsync, and ConfigureAwait(False) lets the continuation run without returning to
    ''' the caller's context.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByGenreAsync(Genre As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("Genre={0}", Genre)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByGenre", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way as the Genre list, with the LearningDuration key and its own
    ''' route.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByLearningDurationAsync(LearningDuration As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("LearningDuration={0}", LearningDuration)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByLearningDuration", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way as the Genre list, with the Subject key and its own route.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListBySubjectAsync(Subject As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("Subject={0}", Subject)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListBySubject", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply. A failed save therefore leaves the
    ''' model's change state untouched, and the same model can be resent.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemModelAsync(AuditionApplicantItemModel As AuditionApplicantItemModel) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", AuditionApplicantItemModel).ConfigureAwait(False)
        If reply.Success Then AuditionApplicantItemModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Sends only the models that have pending changes, then accepts changes on exactly the models
    ''' that were sent.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemModelListAsync(AuditionApplicantItemModels As List(Of AuditionApplicantItemModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        ' An empty input list makes no server call and returns a freshly constructed reply with no
        ' error set by this method.
        If AuditionApplicantItemModels.Count > 0 Then
            ' Keeps models that are added, modified or deleted. Example: for three models, one
            ' modified, one unchanged and one deleted, two are sent. If none have changes, an
            ' empty list is still sent.
            Dim listToSend As List(Of AuditionApplicantItemModel) = AuditionApplicantItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", listToSend).ConfigureAwait(False)
            ' The unchanged models were never sent, so they are not touched here.
            If reply.Success Then
                For Each m As AuditionApplicantItemModel In listToSend
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' All arguments pass straight through to the inherited GetToSyncAsync under the
    ''' "AuditionApplicantItem" controller name. Offset and Take page through the records changed
    ''' after LastSyncDateTime.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of AuditionApplicantItemModel))
        Return Await GetToSyncAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    Public Async Function UpdateAuditionApplicantItemToSyncAsync(RecordInSync As Boolean, AuditionApplicantItemModel As AuditionApplicantItemModel) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch sync share the same
        ' upsert, transaction and timestamp rules.
        Return Await UpdateAuditionApplicantItemListToSyncAsync(RecordInSync, New List(Of AuditionApplicantItemModel) From {AuditionApplicantItemModel})
    End Function
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each model it reads by
    ''' key to decide between update and insert. Any failed statement returns before Commit, and
    ''' disposing the uncommitted transaction rolls it back, so rows written earlier in the same
    ''' batch are not kept.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemListToSyncAsync(RecordInSync As Boolean, AuditionApplicantItemModels As List(Of AuditionApplicantItemModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim localTable As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then localTable &= "Master"
        Using dc As New DatabaseConnection()
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, so SQLite
            ' takes its locks only when the first statement reads or writes.
            Using dbTrans As SqliteTransaction = dc.Connection.BeginTransaction(True)
            ' The three commands are built once against the same connection and transaction and
            ' reused for every model; only their parameters change per iteration.
            Using selDataCommand As New SqliteCommand("Select [AuditionApplicantItem] from " & localTable & " where AuditionApplicantItem = @AuditionApplicantItem", dc.Connection, dbTrans)
                selDataCommand.CommandType = CommandType.Text
                ' Writes the key column back to its own value, so the update changes only the data
                ' and timestamp columns of the matched row.
                Using updateDataCommand As New SqliteCommand("Update " & localTable & " Set [AuditionApplicantItem] = @AuditionApplicantItem,[AuditionApplicant] = @AuditionApplicant,[AuditionItem] = @AuditionItem,[Genre] = @Genre,[Subject] = @Subject,[ExamBoard] = @ExamBoard,[ExamBoardGrade] = @ExamBoardGrade,[ExamBoardGradeCurrentEstimate] = @ExamBoardGradeCurrentEstimate,[ExamYear] = @ExamYear,[LearningDuration] = @LearningDuration,[CurrentlyLearningAt] = @CurrentlyLearningAt,[CurrentTeacherName] = @CurrentTeacherName,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionApplicantItem]= @AuditionApplicantItem", dc.Connection, dbTrans)
                    updateDataCommand.CommandType = CommandType.Text
                    ' New rows always start with RecordDeleted 0, so they are visible to the
                    ' lookup methods at once.
                    Using insertDataCommand As New SqliteCommand("Insert into " & localTable & "([AuditionApplicantItem],[AuditionApplicant],[AuditionItem],[Genre],[Subject],[ExamBoard],[ExamBoardGrade],[ExamBoardGradeCurrentEstimate],[ExamYear],[LearningDuration],[CurrentlyLearningAt],[CurrentTeacherName],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionApplicantItem,@AuditionApplicant,@AuditionItem,@Genre,@Subject,@ExamBoard,@ExamBoardGrade,@ExamBoardGradeCurrentEstimate,@ExamYear,@LearningDuration,@CurrentlyLearningAt,@CurrentTeacherName,@ModifiedDateTime,@LastSyncDateTime,0)", dc.Connection, dbTrans)
                        insertDataCommand.CommandType = CommandType.Text
                        Try
                            ' Models are processed in list order. If the same key appears twice,
                            ' the first occurrence inserts and the second finds that row inside
                            ' the same transaction and updates it.
                            For Each m As AuditionApplicantItemModel In AuditionApplicantItemModels
                                ' Check whether update or insert is required (exists)
                                Dim AuditionApplicantItemModelExists As Boolean = False
                                ' Parameters are cleared on every pass because AddWithValue would
                                ' otherwise add a second parameter with the same name.
                                selDataCommand.Parameters.Clear()
                                selDataCommand.Parameters.AddWithValue("@AuditionApplicantItem", m.AuditionApplicantItem.ToString)
                                Try
                                    Using sdr As SqliteDataReader = Await selDataCommand.ExecuteReaderAsync
                                        ' The loop only drains the reader; finding any row marks
                                        ' the model as existing. The key column is matched on the
                                        ' GUID's ToString text, the same form used when inserting.
                                        While sdr.Read
                                            AuditionApplicantItemModelExists = True
                                        End While
                                    End Using
                                Catch ex As Exception
                                    ' A failed existence check returns at once, with the select's
                                    ' text and parameters recorded by DocumentSQLiteCommand to
                                    ' help diagnose the failure.
                                    reply.Success = False
                                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selDataCommand)
                                    Return reply
                                End Try
                                If AuditionApplicantItemModelExists Then
                                    ' Update
                                    updateDataCommand.Parameters.Clear()
                                    Try
                                        updateDataCommand.Parameters.AddWithValue("@AuditionApplicantItem", m.AuditionApplicantItem.ToString)
                                        updateDataCommand.Parameters.AddWithValue("@AuditionApplicant", m.AuditionApplicant.ToString)
                                        updateDataCommand.Parameters.AddWithValue("@AuditionItem", m.AuditionItem.ToString)
                                        updateDataCommand.Parameters.AddWithValue("@Genre", CoreFunctions.SetSQLiteNullable(m.Genre, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(m.Subject, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@ExamBoard", CoreFunctions.SetSQLiteNullable(m.ExamBoard, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@ExamBoardGrade", CoreFunctions.SetSQLiteNullable(m.ExamBoardGrade, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@ExamBoardGradeCurrentEstimate", CoreFunctions.SetSQLiteNullable(m.ExamBoardGradeCurrentEstimate, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@ExamYear", m.ExamYear)
                                        updateDataCommand.Parameters.AddWithValue("@LearningDuration", CoreFunctions.SetSQLiteNullable(m.LearningDuration, "Guid"))
                                        updateDataCommand.Parameters.AddWithValue("@CurrentlyLearningAt", m.CurrentlyLearningAt)
                                        updateDataCommand.Parameters.AddWithValue("@CurrentTeacherName", m.CurrentTeacherName)
                                        ' In sync, ModifiedDateTime is cleared and
                                        ' LastSyncDateTime is stamped now, marking the row as
                                        ' matching the server. Out of sync, ModifiedDateTime is
                                        ' stamped now and the model's own LastSyncDateTime is
                                        ' kept, marking the row as changed locally.
                                        If RecordInSync Then
                                            updateDataCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            ' The format writes local time as four-digit year,
                                            ' month, day, 24-hour hour, minutes, seconds and
                                            ' three-digit milliseconds. These strings sort in time
                                            ' order as text.
                                            updateDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            updateDataCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            updateDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                        End If
                                        ' If this statement throws, the catch below records the
                                        ' update command's details and returns before Commit.
                                        Await updateDataCommand.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateDataCommand)
                                        Return reply
                                    End Try
                                Else
                                    ' Insert
                                    Try
                                        insertDataCommand.Parameters.Clear()
                                        insertDataCommand.Parameters.AddWithValue("@AuditionApplicantItem", m.AuditionApplicantItem.ToString)
                                        insertDataCommand.Parameters.AddWithValue("@AuditionApplicant", m.AuditionApplicant.ToString)
                                        insertDataCommand.Parameters.AddWithValue("@AuditionItem", m.AuditionItem.ToString)
                                        insertDataCommand.Parameters.AddWithValue("@Genre", CoreFunctions.SetSQLiteNullable(m.Genre, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(m.Subject, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@ExamBoard", CoreFunctions.SetSQLiteNullable(m.ExamBoard, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@ExamBoardGrade", CoreFunctions.SetSQLiteNullable(m.ExamBoardGrade, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@ExamBoardGradeCurrentEstimate", CoreFunctions.SetSQLiteNullable(m.ExamBoardGradeCurrentEstimate, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@ExamYear", m.ExamYear)
                                        insertDataCommand.Parameters.AddWithValue("@LearningDuration", CoreFunctions.SetSQLiteNullable(m.LearningDuration, "Guid"))
                                        insertDataCommand.Parameters.AddWithValue("@CurrentlyLearningAt", m.CurrentlyLearningAt)
                                        insertDataCommand.Parameters.AddWithValue("@CurrentTeacherName", m.CurrentTeacherName)
                                        ' Applies the same timestamp rule as the update branch, so
                                        ' an inserted row and an updated row carry identical sync
                                        ' markers.
                                        If RecordInSync Then
                                            insertDataCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            insertDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            insertDataCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            insertDataCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                        End If
                                        ' A failure here, such as a key that already exists, is
                                        ' reported with the insert command's text and parameters.
                                        Await insertDataCommand.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertDataCommand)
                                        Return reply
                                    End Try
                                End If
                            Next
                        Catch ex As Exception
                            ' Catches exceptions raised outside the per-statement handlers. It
                            ' attaches the connection string as additional information because no
                            ' single command is at fault.
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
                            Return reply
                        End Try
                        ' Reached only when every model has been written, making the whole batch
                        ' visible at once.
                        dbTrans.Commit()
                    End Using
                End Using
            End Using
            End Using
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' When RecordInSync is True the row is physically removed. Otherwise RecordDeleted is set to
    ''' 1, which hides the row from the lookup methods while it stays in the table for later sync.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantItemToSyncAsync(RecordInSync As Boolean, AuditionApplicantItem As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim localTable As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then localTable &= "Master"
        Using dc As New DatabaseConnection()
            Using dbTrans As SqliteTransaction = dc.Connection.BeginTransaction(True)
                ' A hard delete fits a record the server already knows is gone, so nothing locally
                ' remains to send.
                If RecordInSync Then
                    Using deleteDataCommand As New SqliteCommand("Delete from " & localTable & " where [AuditionApplicantItem] = @AuditionApplicantItem", dc.Connection, dbTrans)
                        deleteDataCommand.CommandType = CommandType.Text
                        Try
                            deleteDataCommand.Parameters.AddWithValue("@AuditionApplicantItem", AuditionApplicantItem.ToString)
                            Await deleteDataCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteDataCommand)
                        End Try
                    End Using
                Else
                    ' A soft delete keeps the row, and the lookup filter RecordDeleted = 0
                    ' excludes it from then on.
                    Using deleteDataCommand As New SqliteCommand("Update " & localTable & " Set RecordDeleted = 1 where [AuditionApplicantItem] = @AuditionApplicantItem", dc.Connection, dbTrans)
                        deleteDataCommand.CommandType = CommandType.Text
                        Try
                            deleteDataCommand.Parameters.AddWithValue("@AuditionApplicantItem", AuditionApplicantItem.ToString)
                            Await deleteDataCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteDataCommand)
                        End Try
                    End Using

                End If
                dbTrans.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Applies the same hard-or-soft rule as the single delete, but in one statement for many keys.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantItemListToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim localTable As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then localTable &= "Master"
        ' Builds a comma-separated list of quoted GUID strings. Example: two ids give two quoted
        ' GUID texts joined by a comma, placed inside the IN parentheses. The quoting matches the
        ' ToString form the upsert stores.
        Dim deleteItems As String = ""
        For Each Id As Guid In syncAuditionApplicantItemGuids
            If deleteItems <> "" Then deleteItems &= ","
            deleteItems &= "'" & Id.ToString & "'"
        Next
        Using dc As New DatabaseConnection()
            Dim dbTrans As SqliteTransaction = dc.Connection.BeginTransaction(True)
            ' RecordInSync chooses between the delete and the soft-delete update, exactly as in
            ' the single-key method.
            If RecordInSync Then
                Using deleteDataCommand As New SqliteCommand("Delete from " & localTable & " where [AuditionApplicantItem] In (" & deleteItems & ")", dc.Connection, dbTrans)
                    deleteDataCommand.CommandType = CommandType.Text
                    Try
                        Await deleteDataCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteDataCommand)
                    End Try
                End Using
            Else
                Using deleteDataCommand As New SqliteCommand("Update " & localTable & " Set RecordDeleted = 1 where [AuditionApplicantItem] In (" & deleteItems & ")", dc.Connection, dbTrans)
                    deleteDataCommand.CommandType = CommandType.Text
                    Try
                        Await deleteDataCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteDataCommand)
                    End Try
                End Using

            End If
            dbTrans.Commit()
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Reads local rows that are not soft-deleted, optionally narrowed by a caller-supplied SQL
    ''' predicate, and maps each one through ReadLookup. All the LookupBy methods and the
    ''' single-item lookup build their predicate and delegate here.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim LookupListModelReply As New ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel)
        Dim dataList As New List(Of LKAuditionApplicantItemModel)
        Dim sqlGetMany As String
        Dim sqlSelectLookup As String = "tblAuditionApplicantItem"
        If UseMasterDatabase Then sqlSelectLookup &= "Master"
        sqlGetMany = ""
        ' An empty sort order from the inherited GetLookupListSortOrder falls back to ordering by
        ' AuditionApplicant, so the rows for one applicant come back together.
        Dim orderByText As String = GetLookupListSortOrder()
        If orderByText = "" Then orderByText = "order by " & sqlSelectLookup & ".AuditionApplicant"
        sqlGetMany = LookupSQL()
        ' Example with no predicate on the non-master table: "Select * from
        ' tblAuditionApplicantItem where tblAuditionApplicantItem.RecordDeleted = 0 order by
        ' tblAuditionApplicantItem.AuditionApplicant".
        If Predicate = "" Then
            sqlGetMany &= " where " & sqlSelectLookup & ".RecordDeleted = 0 " & orderByText
        Else
            ' Wrapping the predicate in parentheses keeps an OR inside it from escaping the
            ' RecordDeleted filter: "a or b" becomes "(a or b) and ... RecordDeleted = 0".
            sqlGetMany &= " where (" & Predicate & ") and " & sqlSelectLookup & ".RecordDeleted = 0 " & orderByText
        End If
        Using dc As New DatabaseConnection()
            Using getDataCommand As New SqliteCommand(sqlGetMany, dc.Connection)
                Try
                    getDataCommand.CommandType = CommandType.Text
                    ' No transaction is used here. The read sees whatever the upsert and delete
                    ' methods have already committed.
                    Using sdr As SqliteDataReader = Await getDataCommand.ExecuteReaderAsync
                        While sdr.Read
                            dataList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' The list is assigned only after every row has been read. A failure part-way
                    ' through leaves ModelList unassigned by this method instead of holding a
                    ' partial list.
                    LookupListModelReply.ModelList = dataList
                Catch ex As Exception
                    ' Errors from ReadLookup, such as a key column that is not GUID text, are
                    ' caught here too and reported with the select's text.
                    LookupListModelReply.Success = False
                    LookupListModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    LookupListModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getDataCommand)
                End Try
            End Using
        End Using
        Return LookupListModelReply
    End Function

    ''' <summary>
    ''' Looks up one row by key through the list lookup, with the key column qualified by the table
    ''' name in use.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupItemAsync(AuditionApplicantItem As Guid) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantItemModel))
        Dim webReply As New ServerLKModelReplyContext(Of LKAuditionApplicantItemModel)
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        ' The GUID is formatted into quotes, matching the text the upsert stores for the key
        ' column.
        Dim listReply As ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel) = Await AuditionApplicantItemLookupAsync(String.Format(tableName & ".AuditionApplicantItem = '{0}'", AuditionApplicantItem))
        If listReply.Success Then
            ' No match gives a Nothing model with no error set. A soft-deleted row is also not
            ' returned, because the list lookup filters it out.
            webReply.Model = listReply.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error context into the single-model reply.
            webReply.SetError(listReply.ErrorContext, "")
        End If
        Return webReply
    End Function
    ''' <summary>
    ''' Matches rows on AuditionApplicant by its GUID text. The result is ordered by the same
    ''' default or configured sort order as every other lookup.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByAuditionApplicantAsync(AuditionApplicant As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.AuditionApplicant = '{1}'", tableName, AuditionApplicant))
    End Function
    ''' <summary>
    ''' Matches on AuditionItem, which the upsert also writes with ToString, so the quoted GUID text
    ''' compares equal.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByAuditionItemAsync(AuditionItem As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.AuditionItem = '{1}'", tableName, AuditionItem))
    End Function
    ''' <summary>
    ''' Compares ExamBoard with the quoted GUID text. This column is written through
    ''' SetSQLiteNullable, so a match depends on that helper storing the same text form.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByExamBoardAsync(ExamBoard As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.ExamBoard = '{1}'", tableName, ExamBoard))
    End Function
    ''' <summary>
    ''' Applies the same predicate pattern to ExamBoardGrade; rows with a null grade never match.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByExamBoardGradeAsync(ExamBoardGrade As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.ExamBoardGrade = '{1}'", tableName, ExamBoardGrade))
    End Function
    ''' <summary>
    ''' Applies the same predicate pattern to ExamBoardGradeCurrentEstimate.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.ExamBoardGradeCurrentEstimate = '{1}'", tableName, ExamBoardGradeCurrentEstimate))
    End Function
    ''' <summary>
    ''' Applies the same predicate pattern to Genre.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByGenreAsync(Genre As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.Genre = '{1}'", tableName, Genre))
    End Function
    ''' <summary>
    ''' Applies the same predicate pattern to LearningDuration.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupByLearningDurationAsync(LearningDuration As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.LearningDuration = '{1}'", tableName, LearningDuration))
    End Function
    ''' <summary>
    ''' Applies the same predicate pattern to Subject.
    ''' </summary>
    Public Async Function AuditionApplicantItemLookupBySubjectAsync(Subject As Guid) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantItemMaster", "tblAuditionApplicantItem")
        Return Await AuditionApplicantItemLookupAsync(String.Format("{0}.Subject = '{1}'", tableName, Subject))
    End Function
    ''' <summary>
    ''' Pages through the server list. Offset skips records and Take caps how many come back.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        ' Booleans format as "True" or "False", so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim webAPICall As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelList", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Unlike the list calls, the single-model fetch passes the bare controller name
    ''' "AuditionApplicantItem" as its route and identifies the record only by the key in the query.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelAsync(AuditionApplicantItem As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("AuditionApplicantItem={0}", AuditionApplicantItem)
        Return Await GetModelAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way as the Genre list, keyed on AuditionApplicant.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByAuditionApplicantAsync(AuditionApplicant As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("AuditionApplicant={0}", AuditionApplicant)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByAuditionApplicant", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way, keyed on AuditionItem.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByAuditionItemAsync(AuditionItem As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("AuditionItem={0}", AuditionItem)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByAuditionItem", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way, keyed on ExamBoard.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByExamBoardAsync(ExamBoard As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("ExamBoard={0}", ExamBoard)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByExamBoard", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way, keyed on ExamBoardGrade.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByExamBoardGradeAsync(ExamBoardGrade As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByExamBoardGrade", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Builds the query the same way, keyed on ExamBoardGradeCurrentEstimate.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemModelListByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim webAPICall As String = String.Format("ExamBoardGradeCurrentEstimate={0}", ExamBoardGradeCurrentEstimate)
        Return Await GetModelListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemModelListByExamBoardGradeCurrentEstimate", webAPICall).ConfigureAwait(False)
    End Function
End Class
