' Reads and writes issue events in two stores: a remote service reached through base-class
' helpers, and a local SQLite table named tblIssueEvent, or tblIssueEventMaster when
' UseMasterDatabase is set. ValidateLocalTable makes sure that table exists at the expected schema
' version before the local methods use it. The sync methods then upsert or delete rows inside a
' transaction and stamp each row's sync state. The lookup methods read the rows that are not
' flagged deleted back through LookupSQL and ReadLookup. The remote get and update methods pass a
' route name and a query-string style predicate to the base class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class IssueEventProxy

    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' When an API key is given, UseUnauthorisedAPIService defaults to True. The overload below
    ''' defaults it to False, so callers that rely on the default get different behaviour depending
    ''' on the constructor they pick.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already present at the current version. It is False
    ''' when the table had to be created or rebuilt. If any database step fails, Success is False
    ''' and the error context is returned.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim RC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using LDB As New DatabaseConnection

            ' Schema version this code expects. Raising it makes the next call drop and recreate
            ' the table, which discards every locally stored issue event.
            Dim SQLVersionNo As Integer = 1
            Dim LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName, LDB.Connection)
            If LocalVersionNo.Success = False Then
                ' A failed version read is converted into a Boolean reply whose value is False,
                ' and no table work is attempted.
                Return LocalVersionNo.AsServerObjectReplyContext(False)
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName, LDB.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If


            ' Rebuild when either test fails. For example, a stored version of 0 with the table
            ' present drops and recreates it, and a missing table is just created.
            If LocalVersionNo.ReplyObject <> SQLVersionNo OrElse TableExists.ReplyObject = False Then

                If TableExists.ReplyObject Then
                    ' Dropping happens before creation, so the statements from GetCreateSQLite can
                    ' assume the table is absent.
                    Dim DeleteR = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", LDB.Connection)
                    If DeleteR.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = DeleteR.ErrorContext
                        Return RC
                    End If
                End If

                ' The create statements run in list order on the same connection, and the first
                ' one that fails stops the loop. There is no surrounding transaction.
                Dim SQLList = IssueEventModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In SQLList
                    Dim CreateR = LocalDatabase.ExecuteLocalSQL(sql, LDB.Connection)
                    If CreateR.Success = False Then
                        RC.Success = False
                        RC.ErrorContext = CreateR.ErrorContext
                        Return RC
                    End If
                Next

                ' Tells the caller the table is new and empty, for example so it can trigger a
                ' full sync.
                RC.ReplyObject = False
            End If
        End Using


        Return RC

    End Function


    ''' <summary>
    ''' Columns are read by name, so the lookup query must return all of them. The IDs are
    ''' stored as text and parsed back. Guid.Parse throws on a NULL or malformed value, while
    ''' RaisedByZendevioID alone may be NULL.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKIssueEventModel
        ' All columns apart from the three IDs are assigned from the reader's object values by
        ' implicit conversion. Their stored types must therefore convert to the model's property
        ' types, or the assignment throws.
        Return New LKIssueEventModel With {
            .IssueEventID = Guid.Parse(sdr("IssueEventID")),
            .IssueID = Guid.Parse(sdr("IssueID")),
            .RaisedByZendevioID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RaisedByZendevioID"), "Guid"),
            .RaisedByName = sdr("RaisedByName"),
            .IssueEventDetail = sdr("IssueEventDetail"),
            .IssueEventDateTime = sdr("IssueEventDateTime"),
            .EventType = sdr("EventType"),
            .Sentiment = sdr("Sentiment"),
            .Vote = sdr("Vote")
            }
    End Function


    ''' <summary>
    ''' Returns only the select clause with no filter. IssueEventLookupAsync appends the where and
    ''' order by clauses, so this string must end at the table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function


    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' The predicate uses query-string form. The Guid is interpolated in its default hyphenated
    ''' format, giving for example "IssueID=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
    ''' </summary>
    Public Async Function SelectIssueEventsByIssueAsync(IssueID As Guid) As Task(Of ServerModelListReplyContext(Of IssueEvent_SelectIssueEventsByIssueModel))
        Dim Predicate As String = $"IssueID={IssueID}"
        Return Await GetModelListAsync(Of IssueEvent_SelectIssueEventsByIssueModel)("IssueEvent/SelectIssueEventsByIssue", Predicate).ConfigureAwait(False)
    End Function


    '=========================IssueEventModel Sync===========================

    Public Async Function GetIssueEventToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, CustomerID As Guid, Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueEventModel))
        ' Paging and filtering (last sync time, offset, take, customer, owner, split mode) are
        ' passed straight to the base class under the entity name "IssueEvent".
        Return Await GetToSyncAsync(Of IssueEventModel)("IssueEvent", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


    'Update
    Public Async Function UpdateIssueEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventModel As IssueEventModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch updates share the same
        ' transactional upsert path.
        Return Await UpdateIssueEventListToSyncAsync(RecordInSync, New List(Of IssueEventModel) From {IssueEventModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table in one transaction. For each model, it checks
    ''' whether the ID exists, then runs an update or an insert. RecordInSync chooses the sync
    ''' stamps. True clears ModifiedDateTime and sets LastSyncDateTime to now, marking the row as
    ''' matching the server. False sets ModifiedDateTime to now and keeps the model's
    ''' LastSyncDateTime, marking a pending local change. An empty list runs no statements and still
    ''' commits.
    ''' </summary>
    Public Async Function UpdateIssueEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventModels As List(Of IssueEventModel)) As Task(Of ServerReplyContext)

        Dim RC As New ServerReplyContext

        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DBC As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction. Any
            ' early Return skips TR.Commit, so disposing the transaction rolls back every row
            ' written so far.
            Using TR = DBC.Connection.BeginTransaction(True)
                Try
                    ' The three commands are created once and reused for every model. Their
                    ' parameters are cleared before each use so values from the previous model
                    ' never carry over.
                    Using CheckExistsCMD As New Microsoft.Data.Sqlite.SqliteCommand("Select [IssueEventID] from " & TableName & " where IssueEventID = @IssueEventID", DBC.Connection, TR)
                        CheckExistsCMD.CommandType = CommandType.Text
                        Using UpdateCMD As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [IssueEventID] = @IssueEventID,[IssueID] = @IssueID,[RaisedByZendevioID] = @RaisedByZendevioID,[RaisedByName] = @RaisedByName,[IssueEventDetail] = @IssueEventDetail,[IssueEventDateTime] = @IssueEventDateTime,[EventType] = @EventType,[Sentiment] = @Sentiment,[Vote] = @Vote,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueEventID]= @IssueEventID", DBC.Connection, TR)
                            UpdateCMD.CommandType = CommandType.Text
                            ' New rows always start with RecordDeleted set to 0. The update
                            ' statement above never touches RecordDeleted, so a soft-deleted row
                            ' stays flagged when it is updated.
                            Using InsertCMD As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([IssueEventID],[IssueID],[RaisedByZendevioID],[RaisedByName],[IssueEventDetail],[IssueEventDateTime],[EventType],[Sentiment],[Vote],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueEventID,@IssueID,@RaisedByZendevioID,@RaisedByName,@IssueEventDetail,@IssueEventDateTime,@EventType,@Sentiment,@Vote,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, TR)
                                InsertCMD.CommandType = CommandType.Text
                                For Each IssueEventModel As IssueEventModel In IssueEventModels
                                    Dim Exists As Boolean = False
                                    CheckExistsCMD.Parameters.Clear()
                                    ' IDs are stored as text in the Guid's default string form.
                                    ' This is the same form that ReadLookup parses and that the
                                    ' lookup predicates compare against.
                                    CheckExistsCMD.Parameters.AddWithValue("@IssueEventID", IssueEventModel.IssueEventID.ToString())
                                    Try
                                        Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await CheckExistsCMD.ExecuteReaderAsync
                                            ' Any returned row means the ID is already stored. The
                                            ' loop only drains the reader and sets the flag.
                                            While sdr.Read
                                                Exists = True
                                            End While
                                        End Using
                                    Catch Ex As Exception
                                        RC.Success = False
                                        ' Each inner failure returns at once with the failing
                                        ' command documented, so later models in the list are not
                                        ' processed and nothing is committed.
                                        RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckExistsCMD)
                                        Return RC
                                    End Try
                                    If Exists Then
                                        'update
                                        UpdateCMD.Parameters.Clear()
                                        Try
                                            UpdateCMD.Parameters.AddWithValue("@IssueEventID", IssueEventModel.IssueEventID.ToString())
                                            UpdateCMD.Parameters.AddWithValue("@IssueID", IssueEventModel.IssueID.ToString())
                                            UpdateCMD.Parameters.AddWithValue("@RaisedByZendevioID", CoreFunctions.SetSQLiteNullable(IssueEventModel.RaisedByZendevioID, "Guid"))
                                            UpdateCMD.Parameters.AddWithValue("@RaisedByName", IssueEventModel.RaisedByName)
                                            UpdateCMD.Parameters.AddWithValue("@IssueEventDetail", IssueEventModel.IssueEventDetail)
                                            ' The event time is converted to local time before
                                            ' formatting. A UTC value of 10:00 on a machine at
                                            ' UTC+2 is stored as "... 12:00:00.000", while a value
                                            ' already of local kind is unchanged.
                                            UpdateCMD.Parameters.AddWithValue("@IssueEventDateTime", $"{IssueEventModel.IssueEventDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            UpdateCMD.Parameters.AddWithValue("@EventType", IssueEventModel.EventType)
                                            UpdateCMD.Parameters.AddWithValue("@Sentiment", IssueEventModel.Sentiment)
                                            UpdateCMD.Parameters.AddWithValue("@Vote", IssueEventModel.Vote)
                                            If RecordInSync Then
                                                UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                ' The model's LastSyncDateTime is formatted as it
                                                ' stands, without the local-time conversion applied
                                                ' to the event time.
                                                UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{IssueEventModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If

                                            Await UpdateCMD.ExecuteNonQueryAsync
                                        Catch Ex As Exception
                                            RC.Success = False
                                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                                            Return RC
                                        End Try
                                    Else
                                        'Insert
                                        Try
                                            InsertCMD.Parameters.Clear()
                                            InsertCMD.Parameters.AddWithValue("@IssueEventID", IssueEventModel.IssueEventID.ToString())
                                            InsertCMD.Parameters.AddWithValue("@IssueID", IssueEventModel.IssueID.ToString())
                                            InsertCMD.Parameters.AddWithValue("@RaisedByZendevioID", CoreFunctions.SetSQLiteNullable(IssueEventModel.RaisedByZendevioID, "Guid"))
                                            InsertCMD.Parameters.AddWithValue("@RaisedByName", IssueEventModel.RaisedByName)
                                            InsertCMD.Parameters.AddWithValue("@IssueEventDetail", IssueEventModel.IssueEventDetail)
                                            ' The insert branch formats dates exactly as the
                                            ' update branch does. The two must stay in step or
                                            ' rows would differ depending on whether they already
                                            ' existed.
                                            InsertCMD.Parameters.AddWithValue("@IssueEventDateTime", $"{IssueEventModel.IssueEventDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            InsertCMD.Parameters.AddWithValue("@EventType", IssueEventModel.EventType)
                                            InsertCMD.Parameters.AddWithValue("@Sentiment", IssueEventModel.Sentiment)
                                            InsertCMD.Parameters.AddWithValue("@Vote", IssueEventModel.Vote)
                                            If RecordInSync Then
                                                InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{IssueEventModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await InsertCMD.ExecuteNonQueryAsync
                                        Catch Ex As Exception
                                            RC.Success = False
                                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCMD)
                                            Return RC
                                        End Try
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Catch Ex As Exception
                    RC.Success = False
                    RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This catch covers failures outside the per-command handlers, such as command
                    ' creation. It reports the connection string because there may be no single
                    ' command to document.
                    RC.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
                    Return RC
                End Try
                ' Reached only when every model was written without error, so the batch is
                ' committed as a whole.
                TR.Commit()
            End Using
        End Using

        Return RC

    End Function

    'Delete

    Public Async Function DeleteIssueEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventID As Guid) As Task(Of ServerReplyContext)
        Dim RC As New ServerReplyContext

        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DBC As New DatabaseConnection
            ' A failed statement is recorded in RC rather than returned early. Execution then
            ' falls through to the commit below, so callers must check RC.Success.
            Using TR = DBC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteItemCMD As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [IssueEventID] = @IssueEventID", DBC.Connection, TR)
                        DeleteItemCMD.CommandType = CommandType.Text
                        Try
                            DeleteItemCMD.Parameters.AddWithValue("@IssueEventID", IssueEventID.ToString)
                            Await DeleteItemCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteItemCMD)
                        End Try
                    End Using
                Else
                    Using DeleteItemCMD As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueEventID] = @IssueEventID", DBC.Connection, TR)
                        DeleteItemCMD.CommandType = CommandType.Text
                        Try
                            DeleteItemCMD.Parameters.AddWithValue("@IssueEventID", IssueEventID.ToString)
                            Await DeleteItemCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteItemCMD)
                        End Try
                    End Using
                End If

                TR.Commit()
            End Using
        End Using

        Return RC

    End Function


    ''' <summary>
    ''' Does the same as the single delete, but for many IDs in one statement. The IDs are written
    ''' into the SQL text as a quoted, comma-separated IN list rather than as parameters.
    ''' </summary>
    Public Async Function DeleteIssueEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueEventIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim RC As New ServerReplyContext
        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim DeleteGuidString As String = ""
        ' The comma is added before every value except the first. Two Guids therefore produce
        ' "'g1','g2'", and a single Guid produces "'g1'" with no trailing comma.
        For Each g In syncIssueEventIDGuids
            If DeleteGuidString <> "" Then
                DeleteGuidString = DeleteGuidString & ","
            End If
            DeleteGuidString = DeleteGuidString & "'" & g.ToString & "'"
        Next


        Using DBC As New DatabaseConnection
            Using TR = DBC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Guid.ToString yields only hex digits and hyphens, so each quoted value forms
                    ' a well-formed SQLite string literal matching the stored text IDs.
                    Using DeleteItemCMD As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [IssueEventID] In (" & DeleteGuidString & ")", DBC.Connection, TR)
                        DeleteItemCMD.CommandType = CommandType.Text
                        Try
                            Await DeleteItemCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteItemCMD)
                        End Try
                    End Using
                Else
                    Using DeleteItemCMD As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueEventID] In (" & DeleteGuidString & ")", DBC.Connection, TR)
                        DeleteItemCMD.CommandType = CommandType.Text
                        Try
                            Await DeleteItemCMD.ExecuteNonQueryAsync
                        Catch Ex As Exception
                            RC.Success = False
                            RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteItemCMD)
                        End Try
                    End Using
                End If

                ' As in the single delete, the commit runs whether or not the statement failed,
                ' and any error is carried only in RC.
                TR.Commit()
            End Using
        End Using

        Return RC

    End Function


    '=========================IssueEvent Lookup===========================

    'Lookup
    Public Async Function IssueEventLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueEventModel))
        ' Predicate is raw SQL, wrapped in parentheses and ANDed with the RecordDeleted filter so
        ' an OR inside it cannot expose deleted rows. For example, "tblIssueEvent.IssueID = 'g'"
        ' becomes "Select * from tblIssueEvent where (tblIssueEvent.IssueID = 'g') and
        ' tblIssueEvent.RecordDeleted = 0 order by tblIssueEvent.IssueID".
        Dim RC As New ServerLKModelListReplyContext(Of LKIssueEventModel)
        Dim itms As New List(Of LKIssueEventModel)
        Dim sql As String

        Dim TableName As String = "tblIssueEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        sql = ""

        ' The sort order comes from the base class. The table-qualified IssueID ordering is used
        ' only when that returns an empty string.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".IssueID"
        End If

        sql = LookupSQL()

        If Predicate = "" Then
            sql = sql & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using DBC As New DatabaseConnection
            ' Read-only query, so no transaction is opened.
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sql, DBC.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Every row goes through ReadLookup. A Guid that fails to parse in any row
                    ' jumps to the catch, which returns an error with ModelList left unset, not a
                    ' partial list.
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            itms.Add(ReadLookup(sdr))
                        End While
                    End Using
                    RC.ModelList = itms
                    Return RC
                Catch Ex As Exception
                    RC.Success = False
                    RC.ErrorContext = GetErrorContext(Ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RC.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return RC
                End Try
            End Using
        End Using
    End Function


    Public Async Function IssueEventLookupItemAsync(ByVal IssueEventID As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueEventModel))
        Dim RC As New ServerLKModelReplyContext(Of LKIssueEventModel)
        ' The table name must match the one LookupSQL selects from, because the predicate
        ' qualifies the column with it.
        Dim TableName As String = If(UseMasterDatabase, "tblIssueEventMaster", "tblIssueEvent")

        Dim R = Await IssueEventLookupAsync(String.Format(TableName & ".IssueEventID = '{0}'", IssueEventID))
        If R.Success Then
            ' FirstOrDefault makes Model Nothing when no undeleted row has that ID, while Success
            ' stays as the list call left it.
            RC.Model = R.ModelList.FirstOrDefault
        Else
            ' The list call's error context is copied over, so a failure surfaces here with the
            ' same details.
            RC.SetError(R.ErrorContext, "")
        End If

        Return RC
    End Function

    Public Async Function IssueEventLookupByIssueIDAsync(ByVal IssueID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueEventModel))
        Dim TableName As String = If(UseMasterDatabase, "tblIssueEventMaster", "tblIssueEvent")
        ' The interpolated Guid uses the same default text form the sync methods store, so the
        ' quoted comparison matches stored IDs exactly.
        Return Await IssueEventLookupAsync($"{TableName}.IssueID = '{IssueID}'")
    End Function

    Public Async Function IssueEventLookupByIssueEventIDAsync(ByVal IssueEventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueEventModel))
        Dim TableName As String = If(UseMasterDatabase, "tblIssueEventMaster", "tblIssueEvent")
        ' Returns a list rather than a single model, so callers see an empty list rather than
        ' Nothing when the ID is absent or soft-deleted.
        Return Await IssueEventLookupAsync($"{TableName}.IssueEventID = '{IssueEventID}'")
    End Function


    '=========================IssueEventModel===========================

    'Get
    Public Async Function GetIssueEventModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueEventModel))
        ' Booleans are rendered as "True" or "False". The defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of IssueEventModel)("IssueEvent/GetIssueEventModelList", Predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueEventModelAsync(ByVal IssueEventID As Guid) As Task(Of ServerModelReplyContext(Of IssueEventModel))
        Dim Predicate As String = $"IssueEventID={IssueEventID}"
        ' Fetches one model from the "IssueEvent" route, not from a named action like the list
        ' methods do.
        Return Await GetModelAsync(Of IssueEventModel)("IssueEvent", Predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueEventModelListByIssueIDAsync(ByVal IssueID As Guid) As Task(Of ServerModelListReplyContext(Of IssueEventModel))
        Dim Predicate As String = $"IssueID={IssueID}"
        Return Await GetModelListAsync(Of IssueEventModel)("IssueEvent/GetIssueEventModelListByIssueID", Predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueEventModelListByIssueEventIDAsync(ByVal IssueEventID As Guid) As Task(Of ServerModelListReplyContext(Of IssueEventModel))
        Dim Predicate As String = $"IssueEventID={IssueEventID}"
        Return Await GetModelListAsync(Of IssueEventModel)("IssueEvent/GetIssueEventModelListByIssueEventID", Predicate).ConfigureAwait(False)
    End Function


    'Update
    Public Async Function UpdateIssueEventModelAsync(ByVal IssueEventModel As IssueEventModel) As Task(Of ServerReplyContext)
        ' Change tracking is reset only after a successful save. A failed save keeps the model's
        ' added or modified state so it can be sent again.
        Dim RC = Await UpdateModelAsync("IssueEvent", IssueEventModel).ConfigureAwait(False)
        If RC.Success Then
            IssueEventModel.AcceptAllChanges()
        End If

        Return RC
    End Function

    Public Async Function UpdateIssueEventModelListAsync(ByVal IssueEventModels As List(Of IssueEventModel)) As Task(Of ServerReplyContext)

        If IssueEventModels.Count > 0 Then

            ' Only models that are added, modified or deleted are sent. If none qualify,
            ' UpdateModelListAsync is still called with an empty list.
            Dim UpdatedIssueEventModels = (From m In IssueEventModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim RC = Await UpdateModelListAsync("IssueEvent", UpdatedIssueEventModels).ConfigureAwait(False)
            If RC.Success Then
                ' Acceptance applies only to the models actually sent. Unchanged models in the
                ' input list are left untouched.
                For Each IssueEventModel In UpdatedIssueEventModels
                    IssueEventModel.AcceptAllChanges()
                Next
            End If
            Return RC
        Else
            ' An empty input makes no remote call and returns a fresh reply context.
            Return New ServerReplyContext
        End If
    End Function

End Class
