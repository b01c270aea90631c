' Keeps a local SQLite table of audition-subject links in step with a remote service and reads it
' back as lookup models. Each local method builds its table name from UseMasterDatabase, adding
' the suffix Master when the flag is set, so one instance can work against either of two tables.
' ValidateLocalTable creates the table when it is missing or its stored schema version differs, so
' it has to have run before the local read and write methods can find their table. The sync
' methods write or remove rows inside one transaction per call, and the lookups hide rows flagged
' RecordDeleted. The remaining methods hand routes under AuditionSubject to the base class's
' remote calls.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports System.Text.Json
''' <summary>
''' Class AuditionSubjectProxy.
''' Implements the <see cref="Tortenix.Xperios.DataProxy.TortenixBaseProxy" />
''' Looksup and Updates Audition Subject model data
''' </summary>
''' <seealso cref="Tortenix.Xperios.DataProxy.TortenixBaseProxy" />                                
Partial Public Class AuditionSubjectProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' The parameterless constructor leaves the API key, the master-table flag and the
    ''' unauthorised-service flag at whatever the base constructor sets them to.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="AuditionSubjectProxy" /> class.
    ''' </summary>
    ''' <param name="APIKey">The API key.</param>
    ''' <param name="UseMaster">if set to <c>true</c> [use master].</param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' This overload defaults UseUnauthorisedAPIService to True, while the overload that takes
        ' only UseMaster defaults it to False, so the two overloads behave differently when that
        ' argument is left out.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' This overload sets no API key, so APIKey keeps the value the base class gives it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Validates the local table.
    ''' </summary>
    ''' <returns>ServerObjectReplyContext(Of Boolean).</returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' The schema version this code expects to find recorded for the table. Raising it makes
        ' the next call drop and rebuild the table from AuditionSubjectModel.GetCreateSQLite,
        ' which discards every local row.
        Const CurrentObjectVersion As Integer = 1

        ' ReplyObject starts as True, meaning the table was already current. It is set to False
        ' only after the table has been rebuilt, so callers can tell a fresh, empty table from an
        ' existing one.
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        Using connection As New DatabaseConnection
            ' The version is read before the existence check. Both lookups must succeed before any
            ' schema change is tried, so a failed read never leads to a drop.
            Dim ObjectVersionNo = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, connection.Connection)
            If Not ObjectVersionNo.Success Then
                ' A failed version read is returned in this method's reply type, carrying False.
                Return ObjectVersionNo.AsServerObjectReplyContext(False)
            End If

            Dim TableExists = LocalDatabase.TableExists(LocalTableName, connection.Connection)
            ' The existence check's failed reply is handed back as it is, with no further work
            ' done.
            If Not TableExists.Success Then Return TableExists

            ' A rebuild is needed when either test fails. For example, a recorded version of 0
            ' against the expected 1 drops the existing table and recreates it. A missing table is
            ' created whatever version is recorded.
            If ObjectVersionNo.ReplyObject <> CurrentObjectVersion OrElse Not TableExists.ReplyObject Then
                ' The drop runs only when the table exists, because dropping a missing table would
                ' fail and end the call with an error.
                If TableExists.ReplyObject Then
                    Dim message = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", connection.Connection)
                    If Not message.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = message.ErrorContext
                        Return ReplyContext

                    End If
                End If

                ' GetCreateSQLite can return several statements, and they run in order. The first
                ' one that fails stops the loop and is reported, and any statements already run
                ' are not undone.
                For Each SQL In AuditionSubjectModel.GetCreateSQLite(UseMasterDatabase)
                    Dim CreateResult = LocalDatabase.ExecuteLocalSQL(SQL, connection.Connection)
                    If Not CreateResult.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateResult.ErrorContext
                        Return ReplyContext
                    End If
                Next
                ' Reaching this point means the table was just created or recreated.
                ReplyContext.ReplyObject = False
            End If
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Reads the lookup.
    ''' </summary>
    ''' <param name="sdr">The SDR.</param>
    ''' <returns>LKAuditionSubjectModel.</returns>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionSubjectModel
        ' Each column is read as text and parsed as a GUID, so the three key columns must hold
        ' GUID strings. A null or non-GUID value throws here. Inside AuditionSubjectLookupAsync
        ' that exception is caught and ends the whole lookup with an error.
        Dim model As New LKAuditionSubjectModel() With {
            .AuditionSubject = Guid.Parse(CStr(sdr("AuditionSubject"))),
                                .Audition = Guid.Parse(CStr(sdr("Audition"))),
                                .Subject = Guid.Parse(CStr(sdr("Subject")))
                                }
        Return model
    End Function
    ''' <summary>
    ''' AuditionSubject lookup SQL string
    ''' </summary>
    ''' <returns>System.String.</returns>
    Public Function LookupSQL() As String
        ' Returns an unfiltered select with no where clause or ordering.
        ' AuditionSubjectLookupAsync appends both to it, so the text must stay a single plain
        ' select that a where clause can follow.
        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        Return "Select * from " & LocalTableName & ""
    End Function
    ''' <summary>
    ''' Updates the AuditionSubject to synchronize asynchronous.
    ''' </summary>
    ''' <param name="RecordInSync">if set to <c>true</c> [record in synchronize].</param>
    ''' <param name="AuditionSubjectModel">The AuditionSubject model.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function UpdateAuditionSubjectToSyncAsync(RecordInSync As Boolean, AuditionSubjectModel As AuditionSubjectModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that one row and many rows go through the
        ' same upsert and transaction logic.
        Return Await UpdateAuditionSubjectListToSyncAsync(RecordInSync, New List(Of AuditionSubjectModel) From {AuditionSubjectModel})
    End Function

    ''' <summary>
    ''' Update AuditionSubject List to synchronize.
    ''' </summary>
    ''' <param name="RecordInSync">if set to <c>true</c> [record in synchronize].</param>
    ''' <param name="AuditionSubjectModels">The AuditionSubject models.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function UpdateAuditionSubjectListToSyncAsync(RecordInSync As Boolean, AuditionSubjectModels As List(Of AuditionSubjectModel)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        ' Within a single transaction, each model is upserted: a select checks whether its key is
        ' already stored, then the row is either updated or inserted. All three commands are built
        ' once and reused for every model.
        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        Using connection As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so the write
            ' lock is taken only when the first write runs. Nothing is committed until every model
            ' has been handled.
            Using Transaction = connection.Connection.BeginTransaction(True)

                ' Despite its name, this command only checks whether a row with the model's key
                ' exists.
                Using UpdateLoadingCommand As New SqliteCommand($"Select [AuditionSubject] from {LocalTableName} where AuditionSubject = @AuditionSubject", connection.Connection, Transaction)
                    UpdateLoadingCommand.CommandType = System.Data.CommandType.Text
                    ' Despite its name, this command updates an existing row. It does not set
                    ' RecordDeleted, so a row that was soft-deleted stays flagged after being
                    ' updated.
                    Using InsertLoadingCommand As New SqliteCommand($"Update {LocalTableName} Set [AuditionSubject] = @AuditionSubject,[Audition] = @Audition,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionSubject]= @AuditionSubject", connection.Connection, Transaction)
                        InsertLoadingCommand.CommandType = System.Data.CommandType.Text
                        ' New rows always start with RecordDeleted set to 0, so they show up in
                        ' lookups at once.
                        Using InsertCommand As New SqliteCommand($"Insert into {LocalTableName}([AuditionSubject],[Audition],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionSubject,@Audition,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", connection.Connection, Transaction)
                            InsertCommand.CommandType = System.Data.CommandType.Text
                            Try
                                For Each model In AuditionSubjectModels
                                    Dim ModelExists = False
                                    ' Parameters are cleared on every pass because the command is
                                    ' reused. Without this, AddWithValue would pile up duplicate
                                    ' parameters from earlier models.
                                    UpdateLoadingCommand.Parameters.Clear()
                                    UpdateLoadingCommand.Parameters.AddWithValue("@AuditionSubject", model.AuditionSubject.ToString())

                                    Try
                                        ' The reader is read to the end and closed before the
                                        ' update or insert runs on the same connection. Any
                                        ' returned row sets the flag, so a key stored twice still
                                        ' counts as a single existing row.
                                        Using UpdatereadLoading = Await UpdateLoadingCommand.ExecuteReaderAsync
                                            Do While UpdatereadLoading.Read()
                                                ModelExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        ReplyContext.Success = False
                                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateLoadingCommand)
                                        ' Returning here skips Commit, so rows already written for
                                        ' earlier models in the list are rolled back when the
                                        ' transaction is disposed.
                                        Return ReplyContext
                                    End Try
                                    If ModelExists Then
                                        InsertLoadingCommand.Parameters.Clear()
                                        Try
                                            InsertLoadingCommand.Parameters.AddWithValue("@AuditionSubject", model.AuditionSubject.ToString())
                                            InsertLoadingCommand.Parameters.AddWithValue("@Audition", model.Audition.ToString())
                                            InsertLoadingCommand.Parameters.AddWithValue("@Subject", model.Subject.ToString())
                                            ' RecordInSync means the row now matches the server:
                                            ' ModifiedDateTime is cleared and LastSyncDateTime is
                                            ' stamped with the current local time. Otherwise the
                                            ' row is marked as locally modified now, and it keeps
                                            ' the model's own LastSyncDateTime.
                                            If RecordInSync Then
                                                InsertLoadingCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Dates are stored as text in year-month-day
                                                ' hour:minute:second form with milliseconds. This
                                                ' keeps a fixed-width, sortable format that other
                                                ' queries can compare as strings.
                                                InsertLoadingCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                InsertLoadingCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                InsertLoadingCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                            End If
                                            Await InsertLoadingCommand.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ReplyContext.Success = False
                                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertLoadingCommand)
                                            ' An update failure leaves the call without
                                            ' committing, just like the existence check above.
                                            Return ReplyContext
                                        End Try
                                    Else
                                        Try
                                            InsertCommand.Parameters.Clear()
                                            InsertCommand.Parameters.AddWithValue("@AuditionSubject", model.AuditionSubject.ToString())
                                            InsertCommand.Parameters.AddWithValue("@Audition", model.Audition.ToString())
                                            InsertCommand.Parameters.AddWithValue("@Subject", model.Subject.ToString())
                                            ' The insert applies the same timestamp rule as the
                                            ' update path, so a row's sync state does not depend
                                            ' on whether it already existed.
                                            If RecordInSync Then
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                            End If
                                            Await InsertCommand.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ReplyContext.Success = False
                                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                            ' A failed insert returns before Commit, so the
                                            ' transaction rolls back every row written in this
                                            ' call.
                                            Return ReplyContext
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' This outer handler catches anything the inner handlers do not,
                                ' such as a failure while enumerating the list. It reports the
                                ' connection string instead of a single command's text.
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & connection.Connection.ConnectionString
                                Return ReplyContext
                            End Try
                        End Using
                    End Using
                End Using
                ' Commit is reached only when every model was written without error.
                Transaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' DeleteAuditionSubject the synchronize asynchronous.
    ''' </summary>
    ''' <param name="RecordInSync">if set to <c>true</c> [record in synchronize].</param>
    ''' <param name="AuditionSubject">The AuditionSubject.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function DeleteAuditionSubjectToSyncAsync(RecordInSync As Boolean, AuditionSubject As Guid) As Task(Of ServerReplyContext)
        ' When RecordInSync is set, the row is physically removed. Otherwise it is only flagged
        ' RecordDeleted, so it stays in the table but drops out of the lookups.
        Dim ReplyContext As New ServerReplyContext
        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        Using connection As New DatabaseConnection
            Using Transaction = connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The key is bound as its string form, which matches how the upsert stores it,
                    ' so the where clause compares like with like.
                    Using DeleteCommand As New SqliteCommand("Delete from " & LocalTableName & " where [AuditionSubject] = @AuditionSubject", connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@AuditionSubject", AuditionSubject.ToString())
                            Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Failures are reported through the reply rather than thrown to the
                            ' caller.
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    ' Deleting a key that is not in the table changes no rows and raises no error.
                    Using DeleteCommand As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [AuditionSubject] = @AuditionSubject", connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@AuditionSubject", AuditionSubject.ToString())
                            Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                End If
                ' Commit runs once the delete or the flagging has been attempted.
                Transaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' DeleteAuditionSubject list the synchronize asynchronous.
    ''' </summary>
    ''' <param name="RecordInSync">if set to <c>true</c> [record in synchronize].</param>
    ''' <param name="syncAuditionSubjectGuids">The synchronize AuditionSubject unique identifiers.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function DeleteAuditionSubjectListToSyncAsync(RecordInSync As Boolean, syncAuditionSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        ' Builds a quoted, comma-separated list for the IN clause. For example, two GUIDs g1 and
        ' g2 give 'g1','g2'. A GUID's string form holds only hex digits and hyphens.
        Dim GuidString = ""
        For Each guid In syncAuditionSubjectGuids
            If GuidString <> "" Then GuidString &= ","
            GuidString &= "'" & guid.ToString & "'"
        Next
        Using connection As New DatabaseConnection
            Using Transaction = connection.Connection.BeginTransaction(True)
                ' One statement covers the whole list, so every listed row is either removed or
                ' flagged in a single execution. The choice between the two follows the same
                ' RecordInSync rule as the single-row delete.
                If RecordInSync Then
                    Using DeleteCommand As New SqliteCommand($"Delete from {LocalTableName} where [AuditionSubject] In ({GuidString})", connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    ' The soft-delete path flags every listed row at once. Rows whose keys are not
                    ' found are ignored.
                    Using DeleteCommand As New SqliteCommand($"Update {LocalTableName} Set RecordDeleted = 1 where [AuditionSubject] In ({GuidString})", connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                End If
                ' Commit runs once the single statement has been attempted.
                Transaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Look up AuditionSubject asynchronous.
    ''' </summary>
    ''' <param name="Predicate">The predicate.</param>
    ''' <returns>Task&lt;ServerLKModelListReplyContext(Of LKAuditionSubjectModel)&gt;.</returns>
    Public Async Function AuditionSubjectLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionSubjectModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKAuditionSubjectModel)
        Dim LookupList As New List(Of LKAuditionSubjectModel)
        Dim LocalTableName = "tblAuditionSubject" & If(Me.UseMasterDatabase, "Master", "")
        Dim SQL = ""
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by the Audition
        ' column of the current table.
        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & LocalTableName & ".Audition"
        End If
        SQL = LookupSQL()
        ' With no predicate, only rows not flagged RecordDeleted are returned. Otherwise the
        ' predicate is wrapped in parentheses before being joined with the flag test. For example,
        ' a OR b becomes (a OR b) and ...RecordDeleted = 0, so an OR inside it cannot bring back
        ' deleted rows.
        If Predicate = "" Then
            SQL &= " where " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' Column names inside the predicate are qualified with the same table name that
            ' LookupSQL selects from.
            SQL &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
        End If
        Using connection As New DatabaseConnection
            ' The command runs outside any transaction, so it reads whatever has already been
            ' committed.
            Using Command As New SqliteCommand(SQL, connection.Connection)
                Try
                    Command.CommandType = System.Data.CommandType.Text
                    Using dr = Await Command.ExecuteReaderAsync
                        Do While dr.Read()
                            LookupList.Add(ReadLookup(dr))
                        Loop
                    End Using
                    ' ModelList is set only after every row has been read. When any row fails,
                    ' ModelList keeps its default and the reply carries the error.
                    ReplyContext.ModelList = LookupList
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Look up AuditionSubject item asynchronous.
    ''' </summary>
    ''' <param name="AuditionSubject">The AuditionSubject unique identifier.</param>
    ''' <returns>Task&lt;ServerLKModelReplyContext(Of LKAuditionSubjectModel)&gt;.</returns>
    Public Async Function AuditionSubjectLookupItemAsync(AuditionSubject As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionSubjectModel))
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKAuditionSubjectModel)
        ' Picks the same table name as the other methods, so the qualified column in the predicate
        ' refers to the table LookupSQL selects from.
        Dim LocalTableName = If(Me.UseMasterDatabase, "tblAuditionSubjectMaster", "tblAuditionSubject")
        ' Reuses the list lookup with a key filter, so the RecordDeleted and sort rules apply here
        ' too.
        Dim Response = Await AuditionSubjectLookupAsync(String.Format(LocalTableName & ".AuditionSubject = '{0}'", AuditionSubject))
        If Response.Success Then
            ' FirstOrDefault yields Nothing when no live row matches, so a soft-deleted or unknown
            ' key gives a successful reply whose Model is Nothing.
            ReplyContext.Model = Response.ModelList.FirstOrDefault
        Else
            ReplyContext.SetError(Response.ErrorContext, "")
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Look up AuditionSubject asynchronous.
    ''' </summary>
    ''' <param name="Audition">The audition.</param>
    ''' <returns>Task&lt;ServerLKModelListReplyContext(Of LKAuditionSubjectModel)&gt;.</returns>
    Public Async Function AuditionSubjectLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionSubjectModel))
        Dim LocalTableName = If(Me.UseMasterDatabase, "tblAuditionSubjectMaster", "tblAuditionSubject")
        ' Builds a table-qualified predicate on the Audition column. The list lookup then adds the
        ' RecordDeleted filter and the sort order.
        Return Await AuditionSubjectLookupAsync(String.Format("{0}.Audition = '{1}'", LocalTableName, Audition))
    End Function
    ''' <summary>
    ''' Look up AuditionSubject asynchronous.
    ''' </summary>
    ''' <param name="Subject">The subject.</param>
    ''' <returns>Task&lt;ServerLKModelListReplyContext(Of LKAuditionSubjectModel)&gt;.</returns>
    Public Async Function AuditionSubjectLookupBySubjectAsync(Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionSubjectModel))
        Dim LocalTableName = If(Me.UseMasterDatabase, "tblAuditionSubjectMaster", "tblAuditionSubject")
        ' Same pattern as the audition lookup, but the filter is on the Subject column.
        Return Await AuditionSubjectLookupAsync(String.Format("{0}.Subject = '{1}'", LocalTableName, Subject))
    End Function
    ''' <summary>
    ''' Get AuditionSubject model list asynchronous.
    ''' </summary>
    ''' <param name="IncludeArchive">if set to <c>true</c> [include archive].</param>
    ''' <param name="Offset">The offset.</param>
    ''' <param name="Take">The take.</param>
    ''' <returns>Task&lt;ServerModelListReplyContext(Of AuditionSubjectModel)&gt;.</returns>
    Public Async Function GetAuditionSubjectModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        ' Builds a query-style string from the paging arguments. For example, the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000, because a Boolean interpolates as True or
        ' False.
        Dim callPredicate = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the rest of the method resume off the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectModelList", callPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get AuditionSubject model asynchronous.
    ''' </summary>
    ''' <param name="AuditionSubject">The AuditionSubject unique identifier.</param>
    ''' <returns>Task&lt;ServerModelReplyContext(Of AuditionSubjectModel)&gt;.</returns>
    Public Async Function GetAuditionSubjectModelAsync(AuditionSubject As Guid) As Task(Of ServerModelReplyContext(Of AuditionSubjectModel))
        ' The GUID is interpolated in its default hyphenated string form.
        Dim callPredicate = $"AuditionSubject={AuditionSubject}"
        ' This call uses the bare AuditionSubject route, with the key passed in the predicate
        ' string.
        Return Await GetModelAsync(Of AuditionSubjectModel)("AuditionSubject", callPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get AuditionSubject model list asynchronous.
    ''' </summary>
    ''' <param name="Audition">The audition.</param>
    ''' <returns>Task&lt;ServerModelListReplyContext(Of AuditionSubjectModel)&gt;.</returns>
    Public Async Function GetAuditionSubjectModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        ' Filters on the server side by audition key; the local table is not touched.
        Dim callPredicate = $"Audition={Audition}"
        Return Await GetModelListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectModelListByAudition", callPredicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get AuditionSubject model list asynchronous.
    ''' </summary>
    ''' <param name="Subject">The subject.</param>
    ''' <returns>Task&lt;ServerModelListReplyContext(Of AuditionSubjectModel)&gt;.</returns>
    Public Async Function GetAuditionSubjectModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
        ' Filters on the server side by subject key, passing the GUID in its default string form.
        Dim callPredicate = $"Subject={Subject}"
        Return Await GetModelListAsync(Of AuditionSubjectModel)("AuditionSubject/GetAuditionSubjectModelListBySubject", callPredicate).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Update AuditionSubject model asynchronous.
    ''' </summary>
    ''' <param name="AuditionSubjectModel">The AuditionSubject model.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function UpdateAuditionSubjectModelAsync(AuditionSubjectModel As AuditionSubjectModel) As Task(Of ServerReplyContext)
        ' A single model is sent to the base class's update under the AuditionSubject route.
        Dim Response = Await UpdateModelAsync("AuditionSubject", AuditionSubjectModel).ConfigureAwait(False)
        ' Pending changes are accepted only after a successful reply. After a failure the model
        ' keeps its added, modified or deleted state, so the same call can be retried.
        If Response.Success Then
            AuditionSubjectModel.AcceptAllChanges()
        End If
        Return Response
    End Function

    ''' <summary>
    ''' Update AuditionSubject model list asynchronous.
    ''' </summary>
    ''' <param name="AuditionSubjectModels">The AuditionSubject models.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function UpdateAuditionSubjectModelListAsync(AuditionSubjectModels As List(Of AuditionSubjectModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a fresh reply at once, without calling the base update.
        If AuditionSubjectModels.Count <= 0 Then Return New ServerReplyContext
        ' Only models that are added, modified or deleted are sent, which keeps unchanged models
        ' out of the request. If none qualify, an empty list is still passed on.
        Dim ChangedModels = AuditionSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim Results = Await UpdateModelListAsync("AuditionSubject", ChangedModels).ConfigureAwait(False)
        If Results.Success Then
            ' Changes are accepted only on the models that were actually sent, and only when the
            ' whole batch succeeded.
            For Each model In ChangedModels
                model.AcceptAllChanges()
            Next
        End If
        Return Results
    End Function

    ''' <summary>
    ''' Get To Sync asynchronous.
    ''' </summary>
    ''' <param name="LastSyncDateTime">The last synchronize date time.</param>
    ''' <param name="Offset">The offset.</param>
    ''' <param name="Take">The take.</param>
    ''' <param name="CustomerID">The customer unique identifier.</param>
    ''' <param name="Owner">The owner.</param>
    ''' <returns>Task&lt;ServerModelListReplyContext(Of AuditionSubjectModel)&gt;.</returns>
    Public Async Function GetAuditionSubjectToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionSubjectModel))
        ' Passes every sync argument through unchanged to the base GetToSyncAsync, typed for
        ' AuditionSubjectModel and using the AuditionSubject route.
        Return Await GetToSyncAsync(Of AuditionSubjectModel)("AuditionSubject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


End Class
