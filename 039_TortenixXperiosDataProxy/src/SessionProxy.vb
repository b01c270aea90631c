' Keeps a local SQLite session table in step with a server API, and also forwards session calls to
' that API. UseMasterDatabase, set by the constructors, makes every local method use
' tblSessionMaster instead of tblSession. ValidateLocalTable rebuilds the table when it is missing
' or its version is not 1. The sync methods then upsert, delete or soft-delete rows inside a
' transaction, and the lookup methods read rows not flagged RecordDeleted through LookupSQL and
' ReadLookup. Each local method opens its own DatabaseConnection. The API methods pass the
' "Session" route to inherited helpers and accept model changes only after the server reports
' success.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class SessionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the master-database, unauthorised-service and API key settings at whatever values the
    ''' inherited members already hold.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
    ''' choice of constructor alone changes which service is used when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so the inherited APIKey keeps its existing value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "ValidateCheck"
    ''' <summary>
    ''' Returns True in ReplyObject when the table already existed at version 1 and was left alone,
    ''' and False when it was just created or rebuilt, which tells the caller the table is now
    ''' empty. For example, a stored version of 0 with the table present drops it, runs the create
    ''' statements and replies False. Errors come back with Success False and the ErrorContext of
    ''' the failing step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean)
        rc.ReplyObject = True
        ' The same name rule is repeated in every method, so local reads and writes always hit the
        ' table this method validated.
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then
            strTableName = strTableName & "Master"
        End If
        Using DBConnection As New DatabaseConnection
            ' Expected schema version; raising it forces every existing local table to be dropped
            ' and recreated on the next validation.
            Dim intVersionNo As Integer = 1
            Dim rcVersion = LocalDatabase.GetLocalObjectVersionNo(strTableName, DBConnection.Connection)
            If rcVersion.Success = False Then
                ' Converts the version reply into a Boolean reply carrying False, keeping its
                ' failure details.
                rc = rcVersion.AsServerObjectReplyContext(False)
                Return rc
            Else
                Dim rcExists = LocalDatabase.TableExists(strTableName, DBConnection.Connection)
                If rcExists.Success = False Then
                    ' The exists reply is returned as-is on failure, so its ReplyObject is
                    ' whatever the failed check left there.
                    Return rcExists
                Else
                    ' Rebuilds when either the version differs or the table is absent; a table at
                    ' the right version is never touched.
                    If rcVersion.ReplyObject <> intVersionNo OrElse rcExists.ReplyObject = False Then
                        If rcExists.ReplyObject = True Then
                            ' Dropping first lets the create statements run against an empty slot;
                            ' the old rows are lost.
                            Dim rcExe = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", DBConnection.Connection)
                            If rcExe.Success = False Then
                                rc.Success = rcExe.Success
                                rc.ErrorContext = rcExe.ErrorContext
                                Return rc
                            End If
                        End If
                        ' The create statements come as a list and run one by one in list order,
                        ' stopping at the first that fails.
                        Dim clsSQL As List(Of String) = SessionModel.GetCreateSQLite(Me.UseMasterDatabase)
                        'Create the table
                        For Each strSQL As String In clsSQL
                            Dim createReply = LocalDatabase.ExecuteLocalSQL(strSQL, DBConnection.Connection)
                            If createReply.Success = False Then
                                rc.Success = createReply.Success
                                rc.ErrorContext = createReply.ErrorContext
                                Return rc
                            End If
                        Next
                        ' False marks a fresh table rather than an error; Success stays at its
                        ' initial value.
                        rc.ReplyObject = False
                        Return rc
                    Else
                        Return rc
                    End If
                End If
            End If
        End Using

        Return rc
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Reads the current row of the reader into a lookup model
    ''' </summary>
    ''' <returns>LKSessionModel record</returns>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKSessionModel

        ' Columns are read by name, so the column order of the Select * in LookupSQL does not
        ' matter. The IDs are stored as text by the sync methods, hence Guid.Parse, and
        ' EndDateTime goes through ReadSQLiteNullable because the column may be null.
        Dim model = New LKSessionModel() With
        {
            .SessionID = Guid.Parse(sdr("SessionID")),
            .UserID = Guid.Parse(sdr("UserID")),
            .MenuItemKey = sdr("MenuItemKey"),
            .StartDateTime = sdr("StartDateTime"),
            .EndDateTime = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("EndDateTime"), "DateTime")
            }
        Return model
    End Function

    ''' <summary>
    ''' Returns the select with no where clause so callers can append their own filter and sort, as
    ''' SessionLookupAsync does.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then strTableName = strTableName & "Master"
        Return "Select * from " & strTableName & ""
    End Function

#End Region

#Region "LocalSync"

    ''' <summary>
    ''' Upserts each model: a select by SessionID decides between the update and the insert.
    ''' RecordInSync True means the data came from the server, so ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now. False means a local change, so ModifiedDateTime is set to
    ''' now and the model's own LastSyncDateTime is kept, leaving the row marked as awaiting upload.
    ''' </summary>
    Public Async Function UpdateSessionListToSyncAsync(RecordInSync As Boolean, SessionModels As List(Of SessionModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim crtUpdate As SqliteCommand
        Dim crtInsert As SqliteCommand
        Dim crtSelect As SqliteCommand
        Dim blnExists As Boolean
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then
            strTableName = strTableName & "Master"
        End If
        Using DBConnection As New DatabaseConnection
            'Insert all of the sessions into the local database.	
            Using tnx As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
                ' The three commands are built once for the whole batch and bound to the single
                ' transaction; their parameters are cleared and re-added for each model.
                crtSelect = New SqliteCommand("Select [SessionID] from " & strTableName & " where SessionID = @SessionID", DBConnection.Connection, tnx)
                crtSelect.CommandType = CommandType.Text
                crtUpdate = New SqliteCommand("Update " & strTableName & " Set [SessionID] = @SessionID,[UserID] = @UserID,[MenuItemKey] = @MenuItemKey,[StartDateTime] = @StartDateTime,[EndDateTime] = @EndDateTime,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SessionID]= @SessionID", DBConnection.Connection, tnx)
                crtUpdate.CommandType = CommandType.Text
                crtInsert = New SqliteCommand("Insert into " & strTableName & "([SessionID],[UserID],[MenuItemKey],[StartDateTime],[EndDateTime],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SessionID,@UserID,@MenuItemKey,@StartDateTime,@EndDateTime,@ModifiedDateTime,@LastSyncDateTime,0)", DBConnection.Connection, tnx)
                crtInsert.CommandType = CommandType.Text
                Try
                    For Each model As SessionModel In SessionModels
                        ' Reset per model so a hit for the previous session cannot turn this one's
                        ' insert into an update.
                        blnExists = False
                        crtSelect.Parameters.Clear()
                        crtSelect.Parameters.AddWithValue("@SessionID", model.SessionID.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await crtSelect.ExecuteReaderAsync
                                ' Any returned row counts as existing; the loop only drains the
                                ' reader so it is closed before the next command runs on the
                                ' connection.
                                While sdr.Read
                                    blnExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtSelect)
                            Return rc
                        End Try
                        If blnExists = True Then
                            crtUpdate.Parameters.Clear()
                            Try
                                crtUpdate.Parameters.AddWithValue("@SessionID", model.SessionID.ToString)
                                crtUpdate.Parameters.AddWithValue("@UserID", model.UserID.ToString)
                                crtUpdate.Parameters.AddWithValue("@MenuItemKey", model.MenuItemKey)
                                ' StartDateTime is converted to local time and stored as text in
                                ' yyyy-MM-dd HH:mm:ss.fff form, so a value of 14:05:09.25 local
                                ' ends as "...14:05:09.250" and text ordering matches time
                                ' ordering.
                                crtUpdate.Parameters.AddWithValue("@StartDateTime", $"{model.StartDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                crtUpdate.Parameters.AddWithValue("@EndDateTime", CoreFunctions.SetSQLiteNullable(model.EndDateTime, "DateTime"))
                                ' Same timestamp rule as the insert branch below; both must stay
                                ' identical so a row's sync state does not depend on whether it
                                ' already existed.
                                If RecordInSync = True Then
                                    crtUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    crtUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    crtUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Unlike StartDateTime, the model's LastSyncDateTime is
                                    ' formatted without conversion to local time.
                                    crtUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The update also sets SessionID to itself, so every model field
                                ' is rewritten on each sync.
                                Await crtUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtUpdate)
                                Return rc
                            End Try
                        Else
                            ' New rows are written with RecordDeleted 0 so the lookup methods,
                            ' which filter on that flag, show them at once.
                            Try
                                crtInsert.Parameters.Clear()
                                crtInsert.Parameters.AddWithValue("@SessionID", model.SessionID.ToString)
                                crtInsert.Parameters.AddWithValue("@UserID", model.UserID.ToString)
                                crtInsert.Parameters.AddWithValue("@MenuItemKey", model.MenuItemKey)
                                crtInsert.Parameters.AddWithValue("@StartDateTime", $"{model.StartDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                crtInsert.Parameters.AddWithValue("@EndDateTime", CoreFunctions.SetSQLiteNullable(model.EndDateTime, "DateTime"))
                                If RecordInSync = True Then
                                    crtInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    crtInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    crtInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    crtInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await crtInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtInsert)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return rc
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as enumerating
                    ' SessionModels, and reports the connection string instead of a command.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = $"Connection String : {DBConnection.Connection.ConnectionString}"
                    Return rc
                End Try

                ' Reached only when every model was written; the failure paths return before it.
                tnx.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which hides
    ''' the row from the lookups while keeping it locally.
    ''' </summary>
    Public Async Function DeleteSessionToSyncAsync(RecordInSync As Boolean, SessionID As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then
            strTableName = strTableName & "Master"
        End If
        Using DBConnection As New DatabaseConnection
            Using tnx As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    'Record is to be archived so delete it.
                    Dim crtDelete As New SqliteCommand("Delete from " & strTableName & " where [SessionID] = @SessionID", DBConnection.Connection, tnx)
                    Using (crtDelete)
                        crtDelete.CommandType = CommandType.Text
                        Try
                            ' The ID is bound as text to match how the sync methods store
                            ' SessionID.
                            crtDelete.Parameters.AddWithValue("@SessionID", SessionID.ToString)
                            Await crtDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtDelete)
                        End Try
                    End Using
                Else
                    'Set the archive flag to true and update the records.
                    Dim crtUpdate As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [SessionID] = @SessionID", DBConnection.Connection, tnx)
                    Using (crtUpdate)
                        crtUpdate.CommandType = CommandType.Text
                        Try
                            crtUpdate.Parameters.AddWithValue("@SessionID", SessionID.ToString)
                            Await crtUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtUpdate)
                        End Try
                    End Using
                End If
                ' Both branches share this single commit, so the delete or flag update becomes
                ' visible only here.
                tnx.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' Same delete-or-flag rule as DeleteSessionToSyncAsync, applied to many IDs in one statement
    ''' with an IN list.
    ''' </summary>
    Public Async Function DeleteSessionListToSyncAsync(RecordInSync As Boolean, syncSessionIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then
            strTableName = strTableName & "Master"
        End If
        Dim strIN As String = ""
        ' Builds a comma-separated list of quoted IDs; two IDs give 'id1','id2', with a comma only
        ' between items because of the empty-string check.
        For Each id As Guid In syncSessionIDGuids
            If strIN <> "" Then
                strIN = strIN & ","
            End If
            strIN = strIN & "'" & id.ToString & "'"
        Next
        Using DBConnection As New DatabaseConnection
            Using tnx As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    'Record is to be archived so delete it.
                    Dim crtDelete As New SqliteCommand("Delete from " & strTableName & " where [SessionID] In (" & strIN & ")", DBConnection.Connection, tnx)
                    Using (crtDelete)
                        crtDelete.CommandType = CommandType.Text
                        Try

                            Await crtDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtDelete)
                        End Try
                    End Using
                Else
                    'Set the archive flag to true and update the records.
                    Dim crtUpdate As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [SessionID] In (" & strIN & ")", DBConnection.Connection, tnx)
                    Using (crtUpdate)
                        crtUpdate.CommandType = CommandType.Text
                        Try

                            Await crtUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtUpdate)
                        End Try
                    End Using
                End If
                tnx.Commit()
            End Using
        End Using
        Return rc
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Appends the filter to LookupSQL and always adds RecordDeleted = 0. A caller predicate is
    ''' wrapped in parentheses so an OR inside it cannot escape that condition: a predicate of "A or
    ''' B" becomes "where (A or B) and ...RecordDeleted = 0".
    ''' </summary>
    Public Async Function SessionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSessionModel))
        Dim rc = New ServerLKModelListReplyContext(Of LKSessionModel)

        Dim modelList = New List(Of LKSessionModel)
        Dim strTableName As String = "tblSession"
        If Me.UseMasterDatabase = True Then strTableName = strTableName & "Master"
        Dim strSQL As String = ""
        ' An empty sort from the inherited GetLookupListSortOrder falls back to ordering by
        ' UserID.
        Dim strSort As String = GetLookupListSortOrder()
        If strSort = "" Then
            strSort = "order by " & strTableName & ".UserID"
        End If
        strSQL = LookupSQL()
        If Predicate = "" Then
            strSQL = strSQL & " where " & strTableName & ".RecordDeleted = 0 " & strSort
        Else
            strSQL = strSQL & " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strSort
        End If
        Using DBConnection As New DatabaseConnection
            Using crtSelect As New SqliteCommand(strSQL, DBConnection.Connection)
                Try
                    crtSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await crtSelect.ExecuteReaderAsync
                        While sdr.Read()
                            modelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row was read; on failure it is left
                    ' as the reply was created.
                    rc.ModelList = modelList
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(crtSelect)
                End Try
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' Reuses SessionLookupAsync with a predicate qualified by the table name, so a soft-deleted
    ''' session is treated like a missing one. In both cases Model is Nothing while Success is left
    ''' unchanged.
    ''' </summary>
    Public Async Function SessionLookupItemAsync(SessionID As Guid) As Task(Of ServerLKModelReplyContext(Of LKSessionModel))
        Dim rc = New ServerLKModelReplyContext(Of LKSessionModel)
        Dim strTableName As String = If(Me.UseMasterDatabase = True, "tblSessionMaster", "tblSession")
        Dim rcL = Await SessionLookupAsync($"{strTableName}.SessionID = '{SessionID}'")
        If rcL.Success Then
            rc.Model = rcL.ModelList.FirstOrDefault
        Else
            ' Only the failure details are copied across; no model is set.
            rc.SetError(rcL.ErrorContext, "")
        End If
        Return rc
    End Function

#End Region

#Region "API Calls"
    ''' <summary>
    ''' The flags go into the query string as text, so IncludeArchive appears as True or False. By
    ''' default the call asks for up to 10000 records from offset 0.
    ''' </summary>
    Public Async Function GetSessionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SessionModel))
        Dim rc As ServerModelListReplyContext(Of SessionModel)
        Dim strParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the captured
        ' context; nothing after it relies on that context.
        rc = Await GetModelListAsync(Of SessionModel)("Session/GetSessionModelList", strParams).ConfigureAwait(False)
        Return rc
    End Function

    ''' <summary>
    ''' The ID is passed in its default Guid text form as the SessionID query value.
    ''' </summary>
    Public Async Function GetSessionModelAsync(SessionID As Guid) As Task(Of ServerModelReplyContext(Of SessionModel))
        Dim rc As ServerModelReplyContext(Of SessionModel)
        Dim strParams As String = $"SessionID={SessionID}"
        rc = Await GetModelAsync(Of SessionModel)("Session", strParams).ConfigureAwait(False)
        Return rc
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful server update, so a failed update leaves the
    ''' model's pending changes in place for another attempt.
    ''' </summary>
    Public Async Function UpdateSessionModelAsync(SessionModel As SessionModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        rc = Await UpdateModelAsync(Of SessionModel)("Session", SessionModel).ConfigureAwait(False)
        If rc.Success = True Then
            SessionModel.AcceptAllChanges()
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and accepts changes on exactly those
    ''' after success. An empty input makes no server call and returns a new reply. A non-empty
    ''' input with no changes still calls the server with an empty list.
    ''' </summary>
    Public Async Function UpdateSessionModelListAsync(SessionModels As List(Of SessionModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        Dim listSession As List(Of SessionModel)
        If SessionModels.Count > 0 Then
            listSession = SessionModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            rc = Await UpdateModelListAsync(Of SessionModel)("Session", listSession).ConfigureAwait(False)
            If rc.Success = True Then
                For Each model As SessionModel In listSession
                    model.AcceptAllChanges()
                Next
            End If
        Else
            rc = New ServerReplyContext
        End If

        Return rc
    End Function

#End Region

#Region "OLD"

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows exactly the same upsert and
    ''' timestamp rules as a batch.
    ''' </summary>
    Public Async Function UpdateSessionToSyncAsync(RecordInSync As Boolean, SessionModel As SessionModel) As Task(Of ServerReplyContext)
        Return Await UpdateSessionListToSyncAsync(RecordInSync, New List(Of SessionModel) From {SessionModel})
    End Function

    ''' <summary>
    ''' Passes every paging, owner and split-mode argument unchanged to the inherited GetToSyncAsync
    ''' under the "Session" route.
    ''' </summary>
    Public Async Function GetSessionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SessionModel))
        Dim rc As ServerLKModelListReplyContext(Of SessionModel)
        rc = Await GetToSyncAsync(Of SessionModel)("Session", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return rc
    End Function

#End Region


End Class
