' Keeps a local SQLite copy of issue-area records and passes issue-area reads and writes to remote
' endpoints through inherited generic helpers. Every local method works on tblIssueArea, or on
' tblIssueAreaMaster when UseMasterDatabase is set, so the constructor's UseMaster choice fixes
' which table all later calls touch. ValidateLocalTable should run before the local methods,
' because it creates or rebuilds the table the sync, delete and lookup methods query. The sync
' methods upsert or remove rows inside one SQLite transaction per call. The lookup methods hide
' rows flagged RecordDeleted and turn each remaining row into a LKIssueAreaModel.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports System.Reflection
Imports System.Collections.Generic

Partial Public Class IssueAreaProxy
    Inherits TortenixBaseProxy


#Region "Constructors"
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Unless told otherwise, this overload uses the unauthorised API service, while the overload
    ''' below defaults to not using it.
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
#End Region
#Region "Local DB Connection"

    ''' <summary>
    ''' Returns True when the table already exists at the expected version, and False when it had to
    ''' be built, so callers can tell a fresh empty table from an existing cache. For example, a
    ''' stored version of 0 against WebVersion 1 drops the table and creates it again, and the reply
    ''' becomes False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Replyobject As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Using V1DB As New DatabaseConnection
            Dim request As ServerObjectReplyContext(Of Integer)
            Dim WebVersion As Integer = 1
            ' Reads the version recorded for this table name. A failure here is passed back with
            ' False as its reply object.
            request = LocalDatabase.GetLocalObjectVersionNo(TableName, V1DB.Connection)

            If Not request.Success Then
                Replyobject = request.AsServerObjectReplyContext(False)
                Return Replyobject
            End If
            Dim existsResponse As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, V1DB.Connection)
            If Not existsResponse.Success Then
                Return existsResponse
            End If
            ' The table is rebuilt when the stored version differs from WebVersion or when the
            ' table is missing. Raising WebVersion forces every existing local copy to be
            ' recreated.
            If request.ReplyObject <> WebVersion OrElse existsResponse.ReplyObject = False Then
                ' A drop is only attempted when the table exists, because dropping a missing table
                ' would fail.
                If existsResponse.ReplyObject = True Then
                    Dim returnresponse As ServerReplyContext
                    returnresponse = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", V1DB.Connection)
                    If Not returnresponse.Success Then
                        Replyobject.Success = False
                        Replyobject.ErrorContext = returnresponse.ErrorContext
                        Return Replyobject
                    End If
                End If
                ' The create statements come from the model and are keyed on the same master flag,
                ' so they build the table name chosen above. They run in order, and the first one
                ' that fails stops the loop and returns its error.
                Dim SQLCreateTables As List(Of String) = IssueAreaModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In SQLCreateTables
                    Dim createResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, V1DB.Connection)
                    If Not createResponse.Success Then
                        Replyobject.Success = False
                        Replyobject.ErrorContext = createResponse.ErrorContext
                        Return Replyobject
                    End If
                Next
                Replyobject.ReplyObject = False
            End If
        End Using
        Return Replyobject
    End Function

    ''' <summary>
    ''' Expects a reader row with IssueArea stored as Guid text, plus IssueAreaDsc and Archive
    ''' columns. A null in any of them makes a cast fail, and the exception reaches the caller.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueAreaModel
        Dim Model As New LKIssueAreaModel With {
                                .IssueArea = System.Guid.Parse(CType(sdr.Item("IssueArea"), String)),
                                .IssueAreaDsc = CType(sdr.Item("IssueAreaDsc"), String),
                                .Archive = CType(sdr.Item("Archive"), Boolean)
                            }


        Return Model
    End Function


    ''' <summary>
    ''' Selects every column without a filter. IssueAreaLookupAsync appends its own where clause and
    ''' sort order to this text.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Return $"Select * from {TableName}"
    End Function

    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function
#End Region
#Region "SYNC Local Table - Background Sync"

    ''' <summary>
    ''' Upserts each model into the local table in one transaction. If any model throws, the catch
    ''' returns before Commit, so disposing the transaction throws away the rows already written for
    ''' earlier models.
    ''' </summary>
    Public Async Function UpdateIssueAreaListToSyncAsync(RecordInSync As Boolean, IssueAreaModels As List(Of IssueAreaModel)) As Task(Of ServerReplyContext)
        Dim ReplyObject As New ServerReplyContext

        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Using V1DB As New DatabaseConnection
            ' With Microsoft.Data.Sqlite the True argument asks for a deferred transaction.
            Using trans As SqliteTransaction = V1DB.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once for the whole list. Each pass of the loop
                    ' clears their parameters and binds the current model's values.
                    Using FindRecordCommand As New SqliteCommand($"Select [IssueArea] from {TableName} where IssueArea = @IssueArea", V1DB.Connection, trans)
                        FindRecordCommand.CommandType = CommandType.Text

                        ' Rewrites the key with its own value and leaves RecordDeleted as it is,
                        ' so a row soft-deleted locally stays hidden from lookups after an update.
                        Using UpdateCommand As New SqliteCommand($"Update {TableName} Set [IssueArea] = @IssueArea,[IssueAreaDsc] = @IssueAreaDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueArea]= @IssueArea", V1DB.Connection, trans)
                            UpdateCommand.CommandType = CommandType.Text

                            Using InsertCommand As New SqliteCommand($"Insert into {TableName}([IssueArea],[IssueAreaDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueArea,@IssueAreaDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", V1DB.Connection, trans)
                                InsertCommand.CommandType = CommandType.Text

                                For Each Model In IssueAreaModels
                                    Dim FoundRecord As Boolean = False
                                    FindRecordCommand.Parameters.Clear()
                                    ' Keys are stored as Guid.ToString text, so lookups, deletes
                                    ' and the IN list must all use that same format to match.
                                    FindRecordCommand.Parameters.AddWithValue("@IssueArea", Model.IssueArea.ToString)

                                    Using sdr As SqliteDataReader = Await FindRecordCommand.ExecuteReaderAsync
                                        ' Only the presence of a row matters here. Draining the
                                        ' reader closes it before the update or insert runs on the
                                        ' same connection.
                                        While sdr.Read
                                            FoundRecord = True
                                        End While
                                    End Using
                                    If FoundRecord Then
                                        UpdateCommand.Parameters.Clear()
                                        UpdateCommand.Parameters.AddWithValue("@IssueArea", Model.IssueArea.ToString)
                                        UpdateCommand.Parameters.AddWithValue("@IssueAreaDsc", Model.IssueAreaDsc)
                                        UpdateCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                        ' RecordInSync means the values already match the server:
                                        ' ModifiedDateTime is cleared and the sync time is set to
                                        ' now. Otherwise ModifiedDateTime is stamped now, marking
                                        ' a local change, and the model's own LastSyncDateTime is
                                        ' kept.
                                        If RecordInSync Then
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            ' Timestamps are stored as local-time text in
                                            ' yyyy-MM-dd HH:mm:ss.fff form.
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                        End If

                                        Await UpdateCommand.ExecuteNonQueryAsync


                                    Else
                                        ' New rows always start with RecordDeleted = 0, so lookups
                                        ' return them.
                                        InsertCommand.Parameters.Clear()
                                        InsertCommand.Parameters.AddWithValue("@IssueArea", Model.IssueArea.ToString)
                                        InsertCommand.Parameters.AddWithValue("@IssueAreaDsc", Model.IssueAreaDsc)
                                        InsertCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                        If RecordInSync Then
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                        End If
                                        Await InsertCommand.ExecuteNonQueryAsync

                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ReplyObject.Success = False
                    ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' The database file path is added to the error to show which local store
                    ' failed.
                    ReplyObject.ErrorContext.AdditionalInformation = $"Data Source : {V1DB.Connection.DataSource}"
                    Return ReplyObject
                End Try
                trans.Commit()
            End Using


        End Using
        Return ReplyObject
    End Function

    ''' <summary>
    ''' When RecordInSync is set, the row is removed physically. Otherwise only RecordDeleted is set
    ''' to 1, so the row stays in the table but IssueAreaLookupAsync no longer returns it.
    ''' </summary>
    Public Async Function DeleteIssueAreaToSyncAsync(RecordInSync As Boolean, IssueArea As Guid) As Task(Of ServerReplyContext)
        Dim ReplyObject As New ServerReplyContext

        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Using V1DB As New DatabaseConnection
            Using trans As SqliteTransaction = V1DB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteCommand As New SqliteCommand($"Delete from {TableName} where [IssueArea] = @IssueArea", V1DB.Connection, trans)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@IssueArea", IssueArea.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyObject.Success = False
                            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ' The command text and its parameters are recorded with the error.
                            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    Using DeleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [IssueArea] = @IssueArea", V1DB.Connection, trans)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@IssueArea", IssueArea.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyObject.Success = False
                            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using


                End If
                ' Commit is reached on both paths, and any error is reported only through
                ' ReplyObject.
                trans.Commit()
            End Using
        End Using
        Return ReplyObject
    End Function

    ''' <summary>
    ''' Works like DeleteIssueAreaToSyncAsync, but for many keys in one statement.
    ''' </summary>
    Public Async Function DeleteIssueAreaListToSyncAsync(RecordInSync As Boolean, syncIssueAreaGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyObject As New ServerReplyContext
        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
#Region "Generate SQL Delete Statement"
        Dim DeleteSQL As String = ""
        ' Builds a quoted, comma-separated list of keys for the IN clause. For example, two Guids
        ' g1 and g2 give 'g1','g2', with each key written by Guid.ToString in the same format the
        ' rows were stored with.
        For Each g As Guid In syncIssueAreaGuids
            If DeleteSQL <> "" Then DeleteSQL &= ","
            DeleteSQL &= $"'{g.ToString}'"
        Next
#End Region

        Using V1DB As New DatabaseConnection
            Using trans As SqliteTransaction = V1DB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteCommand As New SqliteCommand($"Delete from {TableName} where [IssueArea] In ({DeleteSQL})", V1DB.Connection, trans)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyObject.Success = False
                            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    Using DeleteCommand As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [IssueArea] In ({DeleteSQL})", V1DB.Connection, trans)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyObject.Success = False
                            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return ReplyObject
    End Function

#End Region

#Region "Lookup"
    ''' <summary>
    ''' Returns rows that are not soft-deleted, optionally narrowed by an SQL predicate, in either
    ''' the inherited sort order or by description.
    ''' </summary>
    Public Async Function IssueAreaLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueAreaModel))
        Dim replyObject As New ServerLKModelListReplyContext(Of LKIssueAreaModel)
        Dim ModelList As New List(Of LKIssueAreaModel)
        Dim SQLCommand As String = ""
        Dim TableName As String = "tblIssueArea"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' An empty inherited sort order falls back to ordering by IssueAreaDsc.
        Dim gdSortOrder As String = GetLookupListSortOrder()
        If gdSortOrder = "" Then gdSortOrder = $"order by {TableName}.IssueAreaDsc"


        SQLCommand = LookupSQL()
        If Predicate = "" Then
            SQLCommand &= $" where {TableName}.RecordDeleted = 0 {gdSortOrder}"
        Else
            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot get
            ' around the RecordDeleted filter. For example, "a OR b" becomes "(a OR b) and
            ' RecordDeleted = 0".
            SQLCommand &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {gdSortOrder}"
        End If
        Using DB As New DatabaseConnection, Command As New SqliteCommand(SQLCommand, DB.Connection)
            Try
                Command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While sdr.Read
                        ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                ' ModelList is assigned only when the whole read succeeds. After an exception, the
                ' reply carries the error and the command text instead.
                replyObject.ModelList = ModelList
            Catch ex As Exception
                replyObject.Success = False
                replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using
        Return replyObject
    End Function
    ''' <summary>
    ''' Reuses IssueAreaLookupAsync with a key predicate, so soft-deleted rows are also hidden here.
    ''' When nothing matches, Model is Nothing even though the reply succeeds.
    ''' </summary>
    Public Async Function IssueAreaLookupItemAsync(IssueArea As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueAreaModel))
        Dim ReplyObject As New ServerLKModelReplyContext(Of LKIssueAreaModel)
        ' Matches the table name used by LookupSQL, so the qualified column in the predicate
        ' resolves.
        Dim TableName As String = If(UseMasterDatabase, "tblIssueAreaMaster", "tblIssueArea")
        Dim lkResponse As ServerLKModelListReplyContext(Of LKIssueAreaModel) = Await IssueAreaLookupAsync(String.Format($"{TableName}.IssueArea = '{IssueArea.ToString}'"))
        If lkResponse.Success Then
            ReplyObject.Model = lkResponse.ModelList.FirstOrDefault

        Else
            ReplyObject.SetError(lkResponse.ErrorContext, "")
        End If
        Return ReplyObject
    End Function
#End Region


#Region "Download"

    ''' <summary>
    ''' Builds a query string such as IncludeArchive=False&amp;Offset=0&amp;Take=10000. Offset and
    ''' Take let the caller fetch the list in pages.
    ''' </summary>
    Public Async Function GetIssueAreaModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueAreaModel))
        Dim ReplyObject As ServerModelListReplyContext(Of IssueAreaModel)
        Dim Parameter As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ReplyObject = Await GetModelListAsync(Of IssueAreaModel)("IssueArea/GetIssueAreaModelList", Parameter).ConfigureAwait(False)
        Return ReplyObject
    End Function
    ''' <summary>
    ''' The Guid is written into the query string in its default text format.
    ''' </summary>
    Public Async Function GetIssueAreaModelAsync(IssueArea As Guid) As Task(Of ServerModelReplyContext(Of IssueAreaModel))
        Dim ReplyObject As ServerModelReplyContext(Of IssueAreaModel)

        Dim Parameter As String = $"IssueArea={IssueArea}"
        ReplyObject = Await GetModelAsync(Of IssueAreaModel)("IssueArea", Parameter).ConfigureAwait(False)
        Return ReplyObject
    End Function
#End Region
#Region "Upload"
    ''' <summary>
    ''' Change tracking is accepted only after a successful upload, so a failed upload leaves the
    ''' model marked as changed.
    ''' </summary>
    Public Async Function UpdateIssueAreaModelAsync(IssueAreaModel As IssueAreaModel) As Task(Of ServerReplyContext)
        Dim ReplyObject As ServerReplyContext
        ReplyObject = Await UpdateModelAsync(Of IssueAreaModel)("IssueArea", IssueAreaModel).ConfigureAwait(False)
        If ReplyObject.Success Then
            IssueAreaModel.AcceptAllChanges()
        End If
        Return ReplyObject
    End Function
    Public Async Function UpdateIssueAreaModelListAsync(IssueAreaModels As List(Of IssueAreaModel)) As Task(Of ServerReplyContext)
        Dim ReplyObject As ServerReplyContext
        ' An empty input list returns a new reply without any remote call.
        If IssueAreaModels.Count > 0 Then

            ' Only models that were added, modified or deleted are uploaded, and only those have
            ' their changes accepted afterwards. If nothing in the list changed, the upload still
            ' runs with an empty sublist.
            Dim SubList As List(Of IssueAreaModel) = IssueAreaModels.Where(Function(m As IssueAreaModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            ReplyObject = Await UpdateModelListAsync(Of IssueAreaModel)("IssueArea", SubList).ConfigureAwait(False)
            If ReplyObject.Success Then
                For Each Model In SubList
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            ReplyObject = New ServerReplyContext
        End If
        Return ReplyObject
    End Function
    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the inherited
    ''' sync fetch for the IssueArea endpoint.
    ''' </summary>
    Public Async Function GetIssueAreaToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueAreaModel))
        Dim ReplyObject As ServerLKModelListReplyContext(Of IssueAreaModel)
        ReplyObject = Await GetToSyncAsync(Of IssueAreaModel)("IssueArea", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return ReplyObject
    End Function
    ''' <summary>
    ''' Wraps the single model in a list, so it goes through the same find, update or insert and
    ''' transaction path as a batch.
    ''' </summary>
    Public Async Function UpdateIssueAreaToSyncAsync(RecordInSync As Boolean, IssueAreaModel As IssueAreaModel) As Task(Of ServerReplyContext)
        Dim ReplyObject As ServerReplyContext

        ReplyObject = Await UpdateIssueAreaListToSyncAsync(RecordInSync, New List(Of IssueAreaModel) From {IssueAreaModel})

        Return ReplyObject
    End Function
#End Region
End Class
