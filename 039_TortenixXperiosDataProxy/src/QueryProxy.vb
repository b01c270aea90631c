' Reads and writes query records in a local SQLite table and forwards list, fetch, update and sync
' calls for the same records to the server through base-class helpers. Every local method picks
' tblQuery or tblQueryMaster from UseMasterDatabase, which the constructors set, so local reads
' and writes go to the table chosen when the proxy was built. ValidateLocalTable creates or
' rebuilds that table, and the other local methods need it to exist. The ToSync methods upsert or
' delete rows and stamp ModifiedDateTime or LastSyncDateTime to mark whether a row still needs
' sending. QueryLookupAsync and QueryLookupItemAsync read rows back through ReadLookup and skip
' rows flagged RecordDeleted, which the delete methods set when a deletion is not yet synced.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection


''' <summary>
''' Takes the server calls (GetModelListAsync, GetModelAsync, UpdateModelAsync,
''' UpdateModelListAsync, GetToSyncAsync), GetLookupListSortOrder and the UseMasterDatabase and
''' APIKey settings from TortenixBaseProxy, and adds the query routes and the local table handling.
''' </summary>
Public Class QueryProxy
    Inherits TortenixBaseProxy
#Region "Constructors"
    ''' <summary>
    ''' Leaves UseMasterDatabase and the API settings at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Constructor designed for local execution only
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        ' Visual Basic calls the parameterless base constructor implicitly before these
        ' assignments. Unlike the Boolean-only overload, UseUnauthorisedAPIService defaults to
        ' True here.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' will configure as a unauthorised service proxy
    ''' </summary>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        ' APIKey is left as the base class sets it; only the table choice and the
        ' unauthorised-service flag come from the caller.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "LocalStorage"


    ''' <summary> Will execute SQL to create the local SQLite tables associated with objects of this type</summary>
    ''' <seealso cref="Models.QueryModel.GetCreateSQLite"/>
    ''' <returns></returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning the table was already current, and becomes False only
        ' after the table has been created or rebuilt, so callers can tell a fresh, empty table
        ' from an existing one.
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName As String = "tblQuery"
        ' Master mode appends the suffix, giving tblQueryMaster; each local method repeats this
        ' rule so they all address the same table.
        If Me.UseMasterDatabase Then LocalTableName &= "Master"


        Using cn As New DatabaseConnection
            ' Change this constant when the create SQL changes; any stored version that differs
            ' from it makes the block below drop and rebuild the table, discarding its rows.
            Const TableVersionNo As Integer = 1

            'Test VersionNo of table - 
            Dim reply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, cn.Connection)
            ' A failed version read stops here with ReplyObject False and that read's error,
            ' before anything is dropped.
            If reply.Success = False Then Return reply.AsServerObjectReplyContext(False)

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName, cn.Connection)
            If TableExists.Success = False Then Return TableExists

            'If Version of table is out of date then drop table and recreate 
            If reply.ReplyObject <> TableVersionNo OrElse TableExists.ReplyObject = False Then
                ' Drops only an existing table, since a plain Drop table on a missing table fails
                ' in SQLite and would abort the creation.
                If TableExists.ReplyObject Then
                    Dim reply2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", cn.Connection)
                    If reply2.Success = False Then
                        result.Success = False
                        result.ErrorContext = reply2.ErrorContext
                        Return result
                    End If
                End If
                ' QueryModel supplies the create statements for the chosen table; they run one at
                ' a time and the first failure returns with its error.
                Dim SQLLines As List(Of String) = QueryModel.GetCreateSQLite(UseMasterDatabase)
                For Each strSQL In SQLLines
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSQL, cn.Connection)
                    If createReply.Success = False Then
                        result.Success = False
                        result.ErrorContext = createReply.ErrorContext
                        Return result
                    End If
                Next
                result.ReplyObject = False
            End If
        End Using
        Return result

    End Function

    ''' <summary>
    ''' Will read in the relevant lookup information from the Query Model
    ''' </summary>
    ''' <param name="sdr"></param>
    ''' <returns></returns>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKQueryModel
        ' Maps one reader row to a lookup model by column name. QueryID is stored as text and
        ' parsed back into a Guid; each CType expects a non-null value, so a DBNull in any of
        ' these columns makes the conversion throw.
        Return New LKQueryModel With {
            .QueryID = System.Guid.Parse(CType(sdr("QueryID"), String)),
            .QueryDsc = CType(sdr("QueryDsc"), String),
            .QueryFullDsc = CType(sdr("QueryFullDsc"), String),
            .Share = CType(sdr("Share"), Boolean),
            .QueryType = CType(sdr("QueryType"), Integer),
            .Tags = CType(sdr("Tags"), String),
            .Author = CType(sdr("Author"), String),
            .QuerySQL = CType(sdr("QuerySQL"), String),
            .QuerySection = CType(sdr("QuerySection"), Integer),
            .QuerySubSection = CType(sdr("QuerySubSection"), String),
            .Archive = CType(sdr("Archive"), Boolean)}
    End Function

    ''' <summary>
    ''' Will return a string that provides the Basic SQL for looking up items
    ''' </summary>
    ''' <returns></returns>
    Public Function LookupSQL() As String
        Dim strTableName As String = "tblQuery"
        If UseMasterDatabase Then strTableName &= "Master"

        ' Ends right after the table name with no where clause, because QueryLookupAsync appends
        ' its own filter and ordering.
        Return "Select * from " & strTableName & ""
    End Function

    ''' <summary>
    ''' Overrides the base class hook so the query table is reported as shared.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Will update a list of query records in a transaction
    ''' </summary>
    ''' <param name="QueryModels">Mandatory, List of QueryModel to be updated in the Database</param>
    ''' <param name="RecordInSync"></param>
    ''' <returns></returns>
    Public Async Function UpdateQueryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal QueryModels As List(Of QueryModel)) As Task(Of ServerReplyContext)
        ' Result stays successful unless a step fails. Each failure returns at once, and leaving
        ' the transaction's Using block without Commit disposes it, which rolls back every row
        ' already written in this batch.
        Dim result As New ServerReplyContext
        Dim LocalTableName As String = "tblQuery"
        If UseMasterDatabase Then LocalTableName &= "Master"

        Using cn As New DatabaseConnection
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, which
            ' takes its lock at the first statement; all three commands share it so the batch
            ' commits or rolls back as one.
            Using tr As SqliteTransaction = cn.Connection.BeginTransaction(True)
            ' The three commands are built once and reused for every model, with their parameters
            ' cleared and refilled on each pass.
            Using selectCmd As New SqliteCommand("Select [QueryID] from " & LocalTableName & " where QueryID = @QueryID", cn.Connection, tr)
                selectCmd.CommandType = CommandType.Text
                ' The update leaves RecordDeleted as it is, so a row already flagged as deleted
                ' stays hidden from lookups after being updated.
                Using updateCmd As New SqliteCommand("Update " & LocalTableName & " Set [QueryID] = @QueryID,[QueryDsc] = @QueryDsc,[QueryFullDsc] = @QueryFullDsc,[Share] = @Share,[QueryType] = @QueryType,[Tags] = @Tags,[Author] = @Author,[QuerySQL] = @QuerySQL,[QuerySection] = @QuerySection,[QuerySubSection] = @QuerySubSection,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [QueryID]= @QueryID", cn.Connection, tr)
                    updateCmd.CommandType = CommandType.Text
                    ' New rows start with RecordDeleted 0, which makes them visible to
                    ' QueryLookupAsync.
                    Using InsertCmd As New SqliteCommand("Insert into " & LocalTableName & "([QueryID],[QueryDsc],[QueryFullDsc],[Share],[QueryType],[Tags],[Author],[QuerySQL],[QuerySection],[QuerySubSection],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@QueryID,@QueryDsc,@QueryFullDsc,@Share,@QueryType,@Tags,@Author,@QuerySQL,@QuerySection,@QuerySubSection,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, tr)
                        InsertCmd.CommandType = CommandType.Text
                        ' For each model the ID is looked up first, then the row is updated if
                        ' found or inserted otherwise. A list holding the same ID twice inserts on
                        ' the first pass and updates on the second, ending with the later model's
                        ' values.
                        For Each mdl In QueryModels
                            Dim RecordExists As Boolean = False
                            selectCmd.Parameters.Clear()
                            ' IDs are bound as Guid.ToString text, the same form ReadLookup parses
                            ' and the delete methods match on.
                            selectCmd.Parameters.AddWithValue("@QueryID", mdl.QueryID.ToString)
                            Try
                                Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()
                                    Do While Await sdr.ReadAsync
                                        ' Any returned row marks the record as existing.
                                        RecordExists = True
                                    Loop
                                End Using
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                                Return result
                            End Try
                            If RecordExists Then
                                updateCmd.Parameters.Clear()
                                Try
                                    updateCmd.Parameters.AddWithValue("@QueryID", mdl.QueryID.ToString)
                                    updateCmd.Parameters.AddWithValue("@QueryDsc", mdl.QueryDsc)
                                    updateCmd.Parameters.AddWithValue("@QueryFullDsc", mdl.QueryFullDsc)
                                    updateCmd.Parameters.AddWithValue("@Share", mdl.Share)
                                    updateCmd.Parameters.AddWithValue("@QueryType", mdl.QueryType)
                                    updateCmd.Parameters.AddWithValue("@Tags", mdl.Tags)
                                    updateCmd.Parameters.AddWithValue("@Author", mdl.Author)
                                    updateCmd.Parameters.AddWithValue("@QuerySQL", mdl.QuerySQL)
                                    updateCmd.Parameters.AddWithValue("@QuerySection", mdl.QuerySection)
                                    updateCmd.Parameters.AddWithValue("@QuerySubSection", mdl.QuerySubSection)
                                    updateCmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                                    ' RecordInSync True means the row now matches the server, so
                                    ' ModifiedDateTime is cleared and LastSyncDateTime set to now.
                                    ' False marks a local change awaiting upload: ModifiedDateTime
                                    ' becomes now and the model's own LastSyncDateTime is kept.
                                    If RecordInSync Then
                                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        ' Times are written as local-time text in the fixed-width
                                        ' yyyy-MM-dd HH:mm:ss.fff form, so comparing the text
                                        ' orders them the same as the times themselves.
                                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Await updateCmd.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    result.Success = False
                                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                    Return result
                                End Try
                            Else
                                InsertCmd.Parameters.Clear()
                                Try
                                    InsertCmd.Parameters.AddWithValue("@QueryID", mdl.QueryID.ToString)
                                    InsertCmd.Parameters.AddWithValue("@QueryDsc", mdl.QueryDsc)
                                    InsertCmd.Parameters.AddWithValue("@QueryFullDsc", mdl.QueryFullDsc)
                                    InsertCmd.Parameters.AddWithValue("@Share", mdl.Share)
                                    InsertCmd.Parameters.AddWithValue("@QueryType", mdl.QueryType)
                                    InsertCmd.Parameters.AddWithValue("@Tags", mdl.Tags)
                                    InsertCmd.Parameters.AddWithValue("@Author", mdl.Author)
                                    InsertCmd.Parameters.AddWithValue("@QuerySQL", mdl.QuerySQL)
                                    InsertCmd.Parameters.AddWithValue("@QuerySection", mdl.QuerySection)
                                    InsertCmd.Parameters.AddWithValue("@QuerySubSection", mdl.QuerySubSection)
                                    InsertCmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                                    If RecordInSync Then
                                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    Else
                                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                    End If
                                    Await InsertCmd.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    result.Success = False
                                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                    Return result
                                End Try
                            End If
                        Next
                    End Using
                End Using
            End Using
            Try
                ' Commit is reached only when every model was written; a commit failure is
                ' reported with the connection string instead of a command dump.
                tr.Commit()
            Catch ex As Exception
                result.Success = False
                result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                result.ErrorContext.AdditionalInformation = $"Connection String : {cn.Connection.ConnectionString}"
            End Try
            End Using
        End Using
        Return result
    End Function

    ''' <summary>Deletes local copy of query data</summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="QueryID"></param>
    ''' <returns></returns>
    Public Async Function DeleteQueryToSyncAsync(ByVal RecordInSync As Boolean, ByVal QueryID As System.Guid) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim LocalTableName As String = "tblQuery"
        If UseMasterDatabase Then LocalTableName &= "Master"

        Using cn As New DatabaseConnection
            Dim tr As SqliteTransaction = cn.Connection.BeginTransaction(True)
            ' RecordInSync True means the server already has the deletion, so the row is removed
            ' outright. Otherwise it is only flagged with RecordDeleted = 1, which keeps it for a
            ' later sync while QueryLookupAsync stops returning it.
            If RecordInSync Then
                Using cmd As New SqliteCommand("Delete from " & LocalTableName & " where [QueryID] = @QueryID", cn.Connection, tr)
                    cmd.CommandType = CommandType.Text
                    Try
                        cmd.Parameters.AddWithValue("@QueryID", QueryID.ToString)
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try

                End Using
            Else
                Using cmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [QueryID] = @QueryID", cn.Connection, tr)
                    cmd.CommandType = CommandType.Text
                    Try
                        cmd.Parameters.AddWithValue("@QueryID", QueryID.ToString)
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            End If
            ' Commit runs in both branches; if the statement threw, its error is already in result
            ' for the caller.
            tr.Commit()
        End Using
        Return result
    End Function

    ''' <summary>Deletes local copies of query data</summary>
    ''' <returns></returns>
    Public Async Function DeleteQueryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQueryIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim LocalTableName As String = "tblQuery"
        If UseMasterDatabase Then LocalTableName &= "Master"
        ' Collects the IDs as quoted, comma-separated Guid.ToString text for the In clause. For
        ' two IDs g1 and g2 it becomes 'g1','g2', giving In ('g1','g2'), which matches the text
        ' form the upsert stores in QueryID.
        Dim IdString As String = ""

        For Each le In syncQueryIDGuids
            If IdString <> "" Then IdString &= ","
            IdString &= "'" & le.ToString & "'"
        Next

        Using cn As New DatabaseConnection
            Dim tr As SqliteTransaction = cn.Connection.BeginTransaction(True)
            ' Same choice as DeleteQueryToSyncAsync: a hard delete when already in sync, otherwise
            ' one statement sets RecordDeleted = 1 on every listed row.
            If RecordInSync Then
                Using cmd As New SqliteCommand("Delete from " & LocalTableName & " where [QueryID] In (" & IdString & ")", cn.Connection, tr)
                    cmd.CommandType = CommandType.Text
                    Try
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try

                End Using
            Else
                Using cmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [QueryID] In (" & IdString & ")", cn.Connection, tr)
                    cmd.CommandType = CommandType.Text
                    Try
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            End If
            tr.Commit()
        End Using
        Return result
    End Function

#End Region

#Region "Interrogatory Methods"

    ''' <summary>
    ''' Will return a list of Query Lookup models for objects matching predicate
    ''' </summary>
    ''' <param name="Predicate">String predicate with values already inserted</param>
    ''' <returns></returns>
    Public Async Function QueryLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKQueryModel))
        Dim result As New ServerLKModelListReplyContext(Of LKQueryModel)
        Dim mdllst As New List(Of LKQueryModel)

        Dim LocalTableName As String = "tblQuery"
        If UseMasterDatabase Then LocalTableName &= "Master"

        Dim SQL As String = ""

        ' The base class may supply a sort clause; when it returns an empty string the list is
        ' ordered by QueryDsc.
        Dim OrderSql As String = GetLookupListSortOrder()
        If OrderSql = "" Then OrderSql = "order by " & LocalTableName & ".QueryDsc"

        SQL = LookupSQL()
        ' The caller's predicate is wrapped in parentheses so an Or inside it cannot get around
        ' the deleted-row filter. Predicate A or B gives where (A or B) and tblQuery.RecordDeleted
        ' = 0, whereas without the parentheses And binds first and deleted rows matching A would
        ' come back.
        If Predicate = "" Then
            SQL &= " where " & LocalTableName & ".RecordDeleted = 0 " & OrderSql
        Else
            SQL &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & OrderSql
        End If

        Using cn As New DatabaseConnection

            Using cmd As New SqliteCommand(SQL, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' Each matching row is mapped through ReadLookup, and ModelList is
                        ' assigned only after the reader finishes, so a failure part way does not
                        ' hand the caller the rows read so far.
                        Do While sdr.Read
                            mdllst.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    result.ModelList = mdllst
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Will return a Query query lookup model for the object matching the ID
    ''' </summary>
    ''' <param name="QueryID">Mandatory,Guid, ID of the object to be looked up</param>
    ''' <returns>Query ModelBase</returns>
    Public Async Function QueryLookupItemAsync(ByVal QueryID As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKQueryModel))
        Dim Result As New ServerLKModelReplyContext(Of LKQueryModel)
        Dim strPredicate As String
        Dim strTableName As String = If(UseMasterDatabase, "tblQueryMaster", "tblQuery")


        ' The interpolated string first resolves to tblQuery.QueryID = '{0}', because the doubled
        ' braces survive as one pair; String.Format then puts the Guid text into that placeholder.
        strPredicate = String.Format($"{strTableName}.QueryID = '{{0}}'", QueryID)
        ' Reuses the list lookup, so a row flagged RecordDeleted is treated as absent.
        Dim rep As ServerLKModelListReplyContext(Of LKQueryModel) = Await QueryLookupAsync(strPredicate)
        If rep.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matches, and no error is set in
            ' that case.
            Result.Model = rep.ModelList.FirstOrDefault
        Else
            Result.SetError(rep.ErrorContext)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Will query the server and return a list of Query objects matching the passed parameters
    ''' </summary>
    ''' <returns>List of QueryModels</returns>
    Public Async Function GetQueryModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of QueryModel))
        ' With the defaults the criteria read IncludeArchive=False&Offset=0&Take=10000, the
        ' Boolean being written as True or False text.
        Dim strCriteria As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the rest of the call continue without returning to the
        ' caller's synchronisation context.
        Return Await GetModelListAsync(Of QueryModel)("Query/GetQueryModelList", strCriteria).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Will return the Query object from the server, that matches the ID passed 
    ''' </summary>
    ''' <param name="QueryID"></param>
    ''' <returns>QueryModel</returns>
    Public Async Function GetQueryModelAsync(ByVal QueryID As System.Guid) As Task(Of ServerModelReplyContext(Of QueryModel))
        Dim strCriteria As String = $"QueryID={QueryID}"
        ' Uses the plain Query route with the ID as its only criterion, in the form QueryID=
        ' followed by the Guid text.
        Return Await GetModelAsync(Of QueryModel)("Query", strCriteria).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Will update the matching Query record on the server (or create a new record) 
    ''' </summary>
    ''' <param name="QueryModel">Mandatory, A filled QueryModel which is to be updated on the server</param>
    ''' <returns></returns>
    Public Async Function UpdateQueryModelAsync(ByVal QueryModel As QueryModel) As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await UpdateModelAsync(Of QueryModel)("Query", QueryModel).ConfigureAwait(False)
        If result.Success Then
            ' Change tracking is reset only after the server accepts the model, so a failed call
            ' leaves it marked as changed and it can be sent again.
            QueryModel.AcceptAllChanges()
        End If
        Return result
    End Function

    ''' <summary>
    ''' Will update the passed list of QueryModels into the Server Database (Inserting or updating)
    ''' </summary>
    ''' <param name="QueryModels">Mandatory, A filled List of QueryModel which are to be updated on the server</param>
    ''' <returns></returns>
    Public Async Function UpdateQueryModelListAsync(QueryModels As List(Of QueryModel)) As Task(Of ServerReplyContext)

        ' Count is an Integer used as the condition, so zero reads as False and an empty list
        ' returns a new reply without calling the server; the list itself must not be Nothing.
        If QueryModels.Count Then

            ' Only added, modified or deleted models are sent; unchanged models in the list are
            ' left out.
            Dim updList As List(Of QueryModel) = (From m As QueryModel In QueryModels
                                                    Where m.IsAddedOrModified Or m.IsDeleted
                                                    Select m).ToList

            Dim result As ServerReplyContext = Await UpdateModelListAsync(Of QueryModel)("Query", updList).ConfigureAwait(False)
            If result.Success Then
                ' Changes are accepted only on the models that were sent, and only when the whole
                ' call succeeded.
                For Each mdl In updList
                    mdl.AcceptAllChanges()
                Next
            End If
            Return result
        Else : Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetQueryToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of QueryModel))
        ' Passes every argument unchanged to the base GetToSyncAsync under the Query route; this
        ' class adds no filtering of its own.
        Return Await GetToSyncAsync(Of QueryModel)("Query", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

#Region "Method Overrides"

    ''' <summary>
    ''' Will attempt to save ALL changes made to a QueryModel and all child objects in the SQLite DB on the device
    ''' </summary>
    ''' <param name="QueryModel">Mandatory, A filled QueryModel which is to be updated on the server</param>
    ''' <returns></returns>
    Public Async Function UpdateQueryToSyncAsync(ByVal RecordInSync As Boolean, ByVal QueryModel As QueryModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so a single save follows the list method's
        ' transaction, upsert and timestamp rules.
        Return Await Me.UpdateQueryListToSyncAsync(RecordInSync, New List(Of QueryModel) From {QueryModel})
    End Function


#End Region

End Class
