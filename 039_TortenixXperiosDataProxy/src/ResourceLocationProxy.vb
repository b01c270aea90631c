' Keeps a local SQLite copy of resource location records and passes remote reads and writes
' through the inherited proxy calls. Every local method picks the plain table or its "Master" twin
' by the UseMasterDatabase flag, so all of them must agree on that choice for one instance.
' ValidateLocalTable is meant to run before the other local methods, because it creates or
' rebuilds the table they query. The sync methods write incoming models inside one transaction per
' call, upserting by the ResourceLocation key, and they either remove rows outright or flag
' RecordDeleted depending on RecordInSync. Lookups read rows that are not flagged deleted, going
' through LookupSQL and ReadLookup into lightweight lookup models.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite

Public Class ResourceLocationProxy : Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves every flag and the API key at whatever the base class sets by default.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The base is initialised first so that these assignments are not overwritten. The
    ''' unauthorised-service default here is True, while the overload without a key defaults it to
    ''' False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        MyClass.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyClass.UseMasterDatabase = UseMaster
        MyClass.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' With no explicit MyBase.New, VB inserts a call to the parameterless base constructor before
    ''' these assignments run.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyClass.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyClass.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version. False means it was
    ''' just created or rebuilt and is empty, or that a step failed, in which case Success is also
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim RC As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True}
        Dim BaseTableName As String = "tblResourceLocation"
        If UseMasterDatabase Then BaseTableName &= "Master"
        Using lconn As New DatabaseConnection
            ' Expected schema version of the local table. Raising it forces every client to drop
            ' and recreate the table on its next call, which discards all local rows until they
            ' are synced again.
            Dim CurrentLocalVersion As Integer = 1
            Dim LocalRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(BaseTableName, lconn.Connection)
            If Not LocalRC.Success Then
                ' Turns the failed integer reply into a Boolean reply that carries the same error
                ' and a value of False.
                RC = LocalRC.AsServerObjectReplyContext(Of Boolean)(False)
                Return RC
            End If
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(BaseTableName, lconn.Connection)
            ' Already a Boolean reply, so it can be returned as-is when the existence check fails.
            If Not TableExists.Success Then Return TableExists
            ' With a stored version of 0 and an existing table, the table is dropped and then
            ' recreated. With version 1 and no table, only the create statements run. With version
            ' 1 and the table present, nothing changes and True is returned.
            If (LocalRC.ReplyObject <> CurrentLocalVersion) OrElse (Not TableExists.ReplyObject) Then
                If TableExists.ReplyObject Then
                    ' The drop runs only when the table exists, so a missing table never makes the
                    ' rebuild fail before creation starts.
                    Dim ExecuteRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & BaseTableName & "", lconn.Connection)
                    If Not ExecuteRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = ExecuteRC.ErrorContext
                        Return RC
                    End If
                End If
                'Create Table
                Dim CreateStatements As List(Of String) = ResourceLocationModel.GetCreateSQLite(UseMasterDatabase)
                ' The statements from the model run in list order. The first one that fails ends
                ' the call with its error, and later statements are not executed.
                For Each Statement In CreateStatements
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(Statement, lconn.Connection)
                    If Not CreateReply.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateReply.ErrorContext
                        Return RC
                    End If
                Next
                ' Tells the caller that the table is new and holds no rows.
                RC.ReplyObject = False
            End If
        End Using
        Return RC
    End Function
    ''' <summary>
    ''' Maps the reader's current row and expects the columns ResourceLocation, ResourceLocationDsc
    ''' and Archive. Guid.Parse throws on text that is not a GUID, and inside
    ''' ResourceLocationLookupAsync that exception is caught by its error handler.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKResourceLocationModel
        Return New LKResourceLocationModel With {
            .ResourceLocation = Guid.Parse(sdr("ResourceLocation")),
            .ResourceLocationDsc = sdr("ResourceLocationDsc"),
            .Archive = sdr("Archive")
        }
    End Function
    ''' <summary>
    ''' Returns the bare select with no clauses, because ResourceLocationLookupAsync appends its own
    ''' where and order by text directly after it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim BaseTable As String = "tblResourceLocation"
        If UseMasterDatabase Then BaseTable &= "Master"
        Return "Select * from " & BaseTable & ""
    End Function
#Region "Synchronisation"
#Region "Access Update Local Database"
    ''' <summary>
    ''' Upserts each model by key: a select decides whether to run an update or an insert.
    ''' Everything shares one transaction, which is committed only after every model has been
    ''' written. RecordInSync True marks a row as matching the server by clearing ModifiedDateTime
    ''' and stamping LastSyncDateTime with the current time. False stamps ModifiedDateTime with the
    ''' current time and keeps the model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateResourceLocationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceLocationModels As List(Of ResourceLocationModel)) _
                        As Task(Of ServerReplyContext)
        Dim RC As New ServerReplyContext
        Dim BaseTableName As String = "tblResourceLocation"
        If UseMasterDatabase Then
            BaseTableName &= "Master"
        End If
        Using lconn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the Boolean argument asks for a deferred transaction, so no
            ' lock is taken until the first statement runs.
            Using LocalTransaction As SqliteTransaction = lconn.Connection.BeginTransaction(True)
                Dim SelSQL As String = "Select [ResourceLocation] from " & BaseTableName & " where ResourceLocation = @ResourceLocation"
                ' One select command is reused for every model, which is why its parameters are
                ' cleared at the start of each iteration.
                Using LocalSelCmd As New SqliteCommand(SelSQL, lconn.Connection, LocalTransaction)
                    LocalSelCmd.CommandType = CommandType.Text
                    Dim UpdateSQL As String = "Update " & BaseTableName &
                                                  " Set [ResourceLocation] = @ResourceLocation,[ResourceLocationDsc] = @ResourceLocationDsc," &
                                                  "[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " &
                                                  " [ResourceLocation]= @ResourceLocation"
                    Try
                        For Each ResourceLocationModel In ResourceLocationModels
                            Dim ModelExists As Boolean = False
                            LocalSelCmd.Parameters.Clear()
                            ' Keys are stored and compared as GUID text from ToString, so every
                            ' writer and reader must use that same string form for matches to
                            ' succeed.
                            LocalSelCmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocationModel.ResourceLocation.ToString)
                            Try
                                ' Reading just sets the flag, so any returned row counts as an
                                ' existing record.
                                Using sdr As SqliteDataReader = Await LocalSelCmd.ExecuteReaderAsync
                                    Do While sdr.Read
                                        ModelExists = True
                                    Loop
                                End Using
                            Catch ex As Exception
                                ' On a failed existence check the error carries ProxyHelper's
                                ' description of the select command, and returning here skips the
                                ' Commit below.
                                RC.Success = False
                                RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalSelCmd)
                                Return RC
                            End Try
                            ' The update path leaves RecordDeleted untouched, so a row already
                            ' flagged as deleted stays flagged after its values are refreshed. The
                            ' insert path always starts new rows at RecordDeleted = 0.
                            If ModelExists Then
                                'Do an Update of this value.
                                Using LocalUpdCmd As New SqliteCommand(UpdateSQL, lconn.Connection, LocalTransaction)
                                    LocalUpdCmd.CommandType = CommandType.Text
                                    LocalUpdCmd.Parameters.Clear()
                                    ' The update also sets the key column to its own value, so it
                                    ' takes the same parameter set as the insert below.
                                    LocalUpdCmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocationModel.ResourceLocation.ToString)
                                    LocalUpdCmd.Parameters.AddWithValue("@ResourceLocationDsc", ResourceLocationModel.ResourceLocationDsc)
                                    LocalUpdCmd.Parameters.AddWithValue("@Archive", ResourceLocationModel.Archive)
                                    ' Timestamps are written as local-time text in the pattern
                                    ' yyyy-MM-dd HH:mm:ss.fff, so a time 2.5 seconds past 14:03 is
                                    ' stored ending in 14:03:02.500.
                                    If RecordInSync Then
                                        LocalUpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        LocalUpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        LocalUpdCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        LocalUpdCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{ResourceLocationModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Try
                                        Await LocalUpdCmd.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        RC.Success = False
                                        RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalUpdCmd)
                                        Return RC
                                    End Try
                                End Using
                            Else
                                'Do an Insert of this value
                                Using LocalInCmd As New SqliteCommand("Insert into " & BaseTableName & "(" &
                                                                        "[ResourceLocation],[ResourceLocationDsc],[Archive]," &
                                                                        "[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]" &
                                                                        ") " &
                                                                        "values (@ResourceLocation,@ResourceLocationDsc,@Archive," &
                                                                        "@ModifiedDateTime,@LastSyncDateTime,0)", lconn.Connection, LocalTransaction)
                                    LocalInCmd.CommandType = CommandType.Text
                                    LocalInCmd.Parameters.Clear()
                                    LocalInCmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocationModel.ResourceLocation.ToString)
                                    LocalInCmd.Parameters.AddWithValue("@ResourceLocationDsc", ResourceLocationModel.ResourceLocationDsc)
                                    LocalInCmd.Parameters.AddWithValue("@Archive", ResourceLocationModel.Archive)
                                    If RecordInSync Then 'Attempt to reset the sync status at this point in time.
                                        LocalInCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        LocalInCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        LocalInCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        LocalInCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{ResourceLocationModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Try
                                        Await LocalInCmd.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        ' Like the other failures, this returns before Commit, so
                                        ' rows written before the failed insert are rolled back.
                                        RC.Success = False
                                        RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalInCmd)
                                        Return RC
                                    End Try
                                End Using
                            End If
                        Next
                    Catch ex As Exception
                        ' Catches failures outside the three guarded command executions, for
                        ' example while adding parameters. It reports the connection string
                        ' instead of a command description.
                        RC.Success = False
                        RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RC.ErrorContext.AdditionalInformation = $"Connection String : {lconn.Connection.ConnectionString}"
                        Return RC
                    End Try
                End Using
                ' Reached only after every model was written. An empty list commits an empty
                ' transaction and returns a successful reply.
                LocalTransaction.Commit()
            End Using
        End Using
        Return RC
    End Function

    ''' <summary>
    ''' Flags a resource location to be deleted
    ''' </summary>
    Public Async Function DeleteResourceLocationToSyncAsync(ByVal RecordInSync As Boolean,
                                                            ByVal ResourceLocation As Guid) _
                                                            As Task(Of ServerReplyContext)
        ' RecordInSync True deletes the row outright. False sets RecordDeleted = 1, which hides
        ' the row from lookups while keeping it in the table.
        Dim RC As New ServerReplyContext
        Dim BaseTableName As String = "tblResourceLocation"
        If UseMasterDatabase Then BaseTableName &= "Master"
        Using lconn As New DatabaseConnection
            Using LocalTransaction As SqliteTransaction = lconn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using LocalCmd As New SqliteCommand("Delete from " & BaseTableName & " where " &
                                                        "[ResourceLocation] = @ResourceLocation", lconn.Connection, LocalTransaction)
                        LocalCmd.CommandType = CommandType.Text
                        ' Here the catch does not return. The error is recorded in RC and
                        ' execution still falls through to the Commit below.
                        Try
                            LocalCmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocation.ToString)
                            Await LocalCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                        End Try
                    End Using
                Else
                    ' Soft delete: a key with no matching row updates nothing and still reports
                    ' success.
                    Using LocalCmd As New SqliteCommand("Update " & BaseTableName & " Set RecordDeleted = 1 where " &
                                                        "[ResourceLocation] = @ResourceLocation", lconn.Connection, LocalTransaction)
                        LocalCmd.CommandType = CommandType.Text
                        Try
                            LocalCmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocation.ToString)
                            Await LocalCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                        End Try
                    End Using
                End If
                ' Runs whether or not the command succeeded, so the caller must check RC.Success
                ' to know what happened.
                LocalTransaction.Commit()
            End Using
        End Using
        Return RC
    End Function
    ''' <summary>
    ''' Applies the same hard-or-soft delete choice as DeleteResourceLocationToSyncAsync, but to a
    ''' whole set of keys in a single statement.
    ''' </summary>
    Public Async Function DeleteResourceLocationListToSyncAsync(ByVal RecordInSync As Boolean,
                                                                ByVal syncResourceLocationGuids As List(Of Guid)) _
                                                            As Task(Of ServerReplyContext)
        Dim RC As New ServerReplyContext
        Dim IDList As String
        Dim BaseTableName As String = "tblResourceLocation"
        If UseMasterDatabase Then BaseTableName &= "Master"
        IDList = ""
        ' Builds a comma-separated list of quoted GUID strings, so ids g1 and g2 become 'g1','g2'.
        ' These use the same ToString form that the upsert method stores.
        For Each Id As Guid In syncResourceLocationGuids
            If IDList <> "" Then IDList &= ","
            IDList &= "'" & Id.ToString & "'"
        Next
        Using lconn As New DatabaseConnection
            Using LocalTransaction As SqliteTransaction = lconn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The id list is placed into the SQL text itself rather than passed as a
                    ' parameter, because SQLite parameters cannot stand for a whole IN list.
                    Using LocalCmd = New SqliteCommand($"Delete from {BaseTableName} where [ResourceLocation] In ({IDList})", lconn.Connection, LocalTransaction)
                        LocalCmd.CommandType = CommandType.Text
                        Try
                            Await LocalCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                        End Try
                    End Using
                Else
                    Using LocalCmd As New SqliteCommand($"Update {BaseTableName} Set RecordDeleted = 1 where [ResourceLocation] In ({IDList})", lconn.Connection, LocalTransaction)
                        LocalCmd.CommandType = CommandType.Text
                        Try
                            ' As in the single-record delete, a failure is recorded in RC without
                            ' returning, and the Commit below still runs.
                            Await LocalCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCmd)
                        End Try
                    End Using
                End If
                LocalTransaction.Commit()
            End Using
        End Using
        Return RC
    End Function
#End Region
#End Region
#Region "Lookup"
    ''' <summary>
    ''' Returns lookup rows that are not flagged deleted. The sort comes from
    ''' GetLookupListSortOrder, and the description is used when that returns an empty string.
    ''' Predicate is inserted as raw SQL in parentheses and combined with AND, so it must be a valid
    ''' SQLite expression. For Predicate "Archive = 0" on the plain table, the query becomes the
    ''' LookupSQL select followed by where (Archive = 0) and tblResourceLocation.RecordDeleted = 0
    ''' order by tblResourceLocation.ResourceLocationDsc.
    ''' </summary>
    Public Async Function ResourceLocationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceLocationModel))
        Dim RC As New ServerLKModelListReplyContext(Of LKResourceLocationModel)
        Dim ResourceLocationList As New List(Of LKResourceLocationModel)
        Dim BaseTableName As String = "tblResourceLocation"
        If UseMasterDatabase Then BaseTableName &= "Master"
        Dim SQL As String = ""
        'perform the sort
        Dim SortOrder As String = GetLookupListSortOrder()
        ' A non-empty value from GetLookupListSortOrder is appended as-is, so it has to include
        ' its own order by keyword.
        If SortOrder = "" Then SortOrder = $"order by {BaseTableName}.ResourceLocationDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            'No Predicate
            SQL &= $" where {BaseTableName}.RecordDeleted = 0 {SortOrder}"
        Else
            'There is a Predicate
            SQL &= $" where ({Predicate}) and {BaseTableName}.RecordDeleted = 0 {SortOrder}"
        End If
        ' A read-only query, so it runs without a transaction.
        Using lconn As New DatabaseConnection
            Using lcmd As New SqliteCommand(SQL, lconn.Connection)
                Try
                    lcmd.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await lcmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ResourceLocationList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Success keeps the reply's default value. An empty result gives an empty
                    ' ModelList rather than an error.
                    RC.ModelList = ResourceLocationList
                    Return RC
                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                    Return RC
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Fetches one lookup row through the list lookup using a key predicate. Model is Nothing when
    ''' no row matches or the matching row is flagged deleted.
    ''' </summary>
    Public Async Function ResourceLocationLookupItemAsync(ByVal ResourceLocation As Guid) _
                                As Task(Of ServerLKModelReplyContext(Of LKResourceLocationModel))
        Dim RC As New ServerLKModelReplyContext(Of LKResourceLocationModel)
        ' The table name has to match the one ResourceLocationLookupAsync uses, because the
        ' predicate qualifies the column with it.
        Dim ModelTable As String = If(UseMasterDatabase, "tblResourceLocationMaster", "tblResourceLocation")
        Dim ListRC As ServerLKModelListReplyContext(Of LKResourceLocationModel) = Await ResourceLocationLookupAsync($"{ModelTable}.ResourceLocation = '{ResourceLocation}'")
        If ListRC.Success Then
            RC.Model = ListRC.ModelList.FirstOrDefault()
        Else
            RC.SetError(ListRC.ErrorContext, "")
        End If
        Return RC
    End Function

    ''' <summary>
    ''' With the defaults, the query string is IncludeArchive=False&amp;Offset=0&amp;Take=10000,
    ''' because Boolean interpolation produces False or True.
    ''' </summary>
    Public Async Function GetResourceLocationModelListAsync(Optional IncludeArchive As Boolean = False,
                                                       Optional Offset As Integer = 0,
                                                       Optional Take As Integer = 10000) As _
                                                                      Task(Of ServerModelListReplyContext(Of ResourceLocationModel))
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ResourceLocationModel)("ResourceLocation/GetResourceLocationModelList", QueryString).ConfigureAwait(False)
    End Function
    Public Async Function GetResourceLocationModelAsync(ByVal ResourceLocation As Guid) As Task(Of ServerModelReplyContext(Of ResourceLocationModel))
        Dim QueryString As String = $"ResourceLocation={ResourceLocation}"
        Return Await GetModelAsync(Of ResourceLocationModel)("ResourceLocation", QueryString).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed save keeps the model's
    ''' change state for a later retry.
    ''' </summary>
    Public Async Function UpdateResourceLocationModelAsync(ResourceLocationModel As ResourceLocationModel) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext = Await UpdateModelAsync("ResourceLocation", ResourceLocationModel).ConfigureAwait(False)
        If RC.Success Then ResourceLocationModel.AcceptAllChanges()
        Return RC
    End Function
    ''' <summary>
    ''' Sends only models that are added, modified or deleted. With three models of which one is
    ''' modified, only that one is sent and then accepted. An empty input list returns a fresh reply
    ''' without calling the service. A non-empty list whose filter finds nothing still makes the
    ''' call with an empty list.
    ''' </summary>
    Public Async Function UpdateResourceLocationModelListAsync(ByVal ResourceLocationModels As List(Of ResourceLocationModel)) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext
        If ResourceLocationModels.Count > 0 Then
            ' Or rather than OrElse, so both flags are evaluated for every model.
            Dim UpdateList As List(Of ResourceLocationModel) = ResourceLocationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            RC = Await UpdateModelListAsync("ResourceLocation", UpdateList).ConfigureAwait(False)
            If RC.Success Then
                For Each M In UpdateList
                    M.AcceptAllChanges()
                Next
            End If
            Return RC
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region
#Region "Paged To Sync Models"
    ''' <summary>
    ''' Fetches one page of records that need syncing, using Offset and Take. The filtering by sync
    ''' time, customer, owner and split mode is handled by the inherited GetToSyncAsync.
    ''' </summary>
    Public Async Function GetResourceLocationToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceLocationModel))
        Return Await GetToSyncAsync(Of ResourceLocationModel)("ResourceLocation", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region
#Region "Sync a single Record"
    ''' <summary>
    ''' Wraps the single model in a list, so single and bulk writes share the same upsert,
    ''' transaction and error handling.
    ''' </summary>
    Public Async Function UpdateResourceLocationToSyncAsync(RecordInSync As Boolean, ByVal ResourceLocationModel As ResourceLocationModel) As Task(Of ServerReplyContext)
        Return Await UpdateResourceLocationListToSyncAsync(RecordInSync, New List(Of ResourceLocationModel) From {ResourceLocationModel})
    End Function
#End Region
End Class
