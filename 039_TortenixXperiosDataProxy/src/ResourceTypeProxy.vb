' Keeps resource type records in a local SQLite table and reaches the online service for the same
' records. Each local method picks its table from UseMasterDatabase: "tblResourceType", or
' "tblResourceTypeMaster" when it is set. ValidateLocalTable creates or rebuilds that table, so it
' has to succeed before the sync and lookup methods can read or write rows. The sync methods write
' server or local changes inside one SQLite transaction each. The lookup methods build their query
' from LookupSQL and map each row with ReadLookup, while the online functions pass route names and
' query strings to the inherited generic request helpers.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' The state set by the constructors steers every method: UseMasterDatabase picks the local table,
''' and APIKey and UseUnauthorisedAPIService are set before any online call goes out.
''' </summary>
Public Class ResourceTypeProxy
    Inherits TortenixBaseProxy

#Region "New..."
    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever values they start
    ''' with.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' without a key, so the two constructors are not interchangeable.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so online calls rely on whatever key the instance already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database..."
    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version, and False
    ''' when it had to be (re)created. For example, a stored version of 0 against versionNo 1 with
    ''' the table present drops the table, runs the create script and returns False with Success
    ''' still set. A failure at any step sets Success to False and passes the step's error context
    ''' back.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim _return As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        ' The schema version this code expects. Raising it makes every client drop and recreate
        ' its local table on the next call, which discards the rows held in it.
        Dim versionNo As Integer = 1

        Using dbConnection As New DatabaseConnection
            '=============================================================================================
            Dim versionReply = LocalDatabase.GetLocalObjectVersionNo(tableName, dbConnection.Connection)
            ' A failed version read is converted to a Boolean reply with ReplyObject False, so the
            ' caller never reads a stale True.
            If Not versionReply.Success Then
                _return = versionReply.AsServerObjectReplyContext(False)
                Return _return
            End If

            '=============================================================================================
            Dim tableExists = LocalDatabase.TableExists(tableName, dbConnection.Connection)
            ' Returned as-is, because this reply is already a Boolean reply whose ErrorContext
            ' describes the failure.
            If Not tableExists.Success Then
                Return tableExists
            End If

            '=============================================================================================
            If versionReply.ReplyObject <> versionNo OrElse Not tableExists.ReplyObject Then
                ' A plain SQLite DROP TABLE fails on a table that does not exist, so the drop is
                ' only issued when the table was found.
                If tableExists.ReplyObject Then
                    Dim ddlReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dbConnection.Connection)
                    If Not ddlReply.Success Then
                        _return.Success = False
                        _return.ErrorContext = ddlReply.ErrorContext
                        Return _return
                    End If
                End If

                '=============================================================================================
                'We need to create the table
                '=============================================================================================
                Dim sqlList = ResourceTypeModel.GetCreateSQLite(UseMasterDatabase)
                '=============================================================================================

                For Each s In sqlList
                    ' The statements run in list order outside any transaction. If one fails, the
                    ' statements before it stay applied and the method returns at once.
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(s, dbConnection.Connection)
                    If Not createReply.Success Then
                        _return.Success = False
                        _return.ErrorContext = createReply.ErrorContext
                        Return _return
                    End If
                Next

                '=============================================================================================
                _return.ReplyObject = False 'Returning a false tells the user that the table was recreated
            End If
        End Using

        Return _return
    End Function

    ''' <summary>
    ''' Expects ResourceType and ResourceGroup stored as GUID text, the form the sync methods write
    ''' with Guid.ToString. A NULL or unparsable value throws here, and ResourceTypeLookupAsync
    ''' catches that and turns it into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKResourceTypeModel
        Return New LKResourceTypeModel With {
                              .ResourceType = Guid.Parse(sdr.Item("ResourceType")),
                              .ResourceTypeDsc = sdr.Item("ResourceTypeDsc"),
                              .ResourceGroup = Guid.Parse(sdr.Item("ResourceGroup")),
                              .Archive = sdr.Item("Archive")
                                }
    End Function

    ''' <summary>
    ''' Yields the bare select, such as "Select * from tblResourceType", with no filter or order.
    ''' ResourceTypeLookupAsync appends both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        Return "Select * from " & tableName & ""
    End Function
#End Region

#Region "Update To Sync..."
    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows the same
    ''' exists-then-update-or-insert path and the same transaction rules as the list version.
    ''' </summary>
    Public Async Function UpdateResourceTypeToSyncAsync(RecordInSync As Boolean,
                                                       ResourceTypeModel As ResourceTypeModel) As Task(Of ServerReplyContext)
        Dim _return As ServerReplyContext = Await UpdateResourceTypeListToSyncAsync(RecordInSync, New List(Of ResourceTypeModel) From {ResourceTypeModel})

        Return _return
    End Function
    ''' <summary>
    ''' Upserts every model inside one deferred SQLite transaction and commits only after the whole
    ''' loop finishes. Any early return leaves the transaction uncommitted, and disposing it rolls
    ''' back the rows already written in this call. An empty list commits an empty transaction and
    ''' returns the new reply unchanged.
    ''' </summary>
    Public Async Function UpdateResourceTypeListToSyncAsync(RecordInSync As Boolean,
                                                       ResourceTypeModels As List(Of ResourceTypeModel)) As Task(Of ServerReplyContext)
        Dim _return As New ServerReplyContext
        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        Using dbConnection As New DatabaseConnection
            Using dbTran = dbConnection.Connection.BeginTransaction(True)
                ' The three commands are built once, bound to the same connection and transaction,
                ' and reused for every model with their parameters cleared each time.
                Using existsCmd As New Microsoft.Data.Sqlite.SqliteCommand("Select [ResourceType] from " & tableName & " where ResourceType = @ResourceType", dbConnection.Connection, dbTran)
                    existsCmd.CommandType = System.Data.CommandType.Text
                    '=========================================================================================================================

                    Using updateCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set [ResourceType] = @ResourceType," &
                                                                                "[ResourceTypeDsc] = @ResourceTypeDsc," &
                                                                                "[ResourceGroup] = @ResourceGroup," &
                                                                                "[Archive] = @Archive," &
                                                                                "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                                                "[LastSyncDateTime] = @LastSyncDateTime " &
                                                                                " Where  [ResourceType]= @ResourceType", dbConnection.Connection, dbTran)
                        updateCmd.CommandType = System.Data.CommandType.Text
                        '=========================================================================================================================

                        Using insertCmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & tableName & "([ResourceType],[ResourceTypeDsc],[ResourceGroup],[Archive]," &
                                                                    "[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                                                    "values (@ResourceType,@ResourceTypeDsc,@ResourceGroup,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnection.Connection, dbTran)
                            insertCmd.CommandType = System.Data.CommandType.Text

                            Try
                                '=========================================================================================================================

                                For Each mdl In ResourceTypeModels
                                    ' Reset for each model, so a match found for one model cannot
                                    ' carry over to the next.
                                    Dim exists As Boolean = False

                                    existsCmd.Parameters.Clear()
                                    ' The key is bound as GUID text so that it compares equal to
                                    ' the text the insert and update store.
                                    existsCmd.Parameters.AddWithValue("@ResourceType", mdl.ResourceType.ToString)
                                    Try
                                        Using sdr = Await existsCmd.ExecuteReaderAsync
                                            ' Any returned row marks the key as present. Which row
                                            ' it is does not matter, only whether one exists.
                                            While sdr.Read
                                                exists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        _return.Success = False
                                        _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(existsCmd)
                                        Return _return
                                    End Try

                                    '=========================================================================================================================
                                    If exists Then
                                        '---------------------------------------------------------------------------------------------------------------------
                                        'Update
                                        updateCmd.Parameters.Clear()
                                        Try
                                            updateCmd.Parameters.AddWithValue("@ResourceType", mdl.ResourceType.ToString)
                                            updateCmd.Parameters.AddWithValue("@ResourceTypeDsc", mdl.ResourceTypeDsc)
                                            updateCmd.Parameters.AddWithValue("@ResourceGroup", mdl.ResourceGroup.ToString)
                                            updateCmd.Parameters.AddWithValue("@Archive", mdl.Archive)

                                            ' When RecordInSync is True the row mirrors the
                                            ' server: ModifiedDateTime is cleared and
                                            ' LastSyncDateTime takes the current local time. When
                                            ' it is False, ModifiedDateTime takes the current
                                            ' time, marking a local change, and LastSyncDateTime
                                            ' keeps the model's own value. Both times use the text
                                            ' format yyyy-MM-dd HH:mm:ss.fff.
                                            If RecordInSync Then
                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await updateCmd.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            _return.Success = False
                                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                            Return _return
                                        End Try
                                    Else
                                        '---------------------------------------------------------------------------------------------------------------------
                                        'Insert
                                        Try
                                            ' New rows are written with RecordDeleted 0 as a
                                            ' literal, so the lookup filter on RecordDeleted = 0
                                            ' shows them straight away.
                                            insertCmd.Parameters.Clear()
                                            insertCmd.Parameters.AddWithValue("@ResourceType", mdl.ResourceType.ToString)
                                            insertCmd.Parameters.AddWithValue("@ResourceTypeDsc", mdl.ResourceTypeDsc)
                                            insertCmd.Parameters.AddWithValue("@ResourceGroup", mdl.ResourceGroup.ToString)
                                            insertCmd.Parameters.AddWithValue("@Archive", mdl.Archive)

                                            ' Sets the same timestamps as the update branch, so an
                                            ' inserted row and an updated row carry identical sync
                                            ' markers for the same RecordInSync value.
                                            If RecordInSync Then
                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await insertCmd.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            _return.Success = False
                                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                            Return _return
                                        End Try

                                    End If

                                Next

                            Catch ex As Exception
                                ' Catches failures outside the per-command handlers and records
                                ' the connection string rather than a command dump.
                                _return.Success = False
                                _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                _return.ErrorContext.AdditionalInformation = "Connection String : " & dbConnection.Connection.ConnectionString
                                Return _return
                            End Try
                        End Using
                    End Using
                End Using

                ' Reached once the loop finishes; all upserts become visible together.
                dbTran.Commit()
            End Using
        End Using
        Return _return
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically removed. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from lookups while the row itself stays in the table. A
    ''' failed command puts the error context and the command text into the reply.
    ''' </summary>
    Public Async Function DeleteResourceTypeToSyncAsync(RecordInSync As Boolean,
                                                    ResourceType As Guid) As Task(Of ServerReplyContext)
        Dim _return As New ServerReplyContext
        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        Using dbConnection As New DatabaseConnection
            Using dbTran = dbConnection.Connection.BeginTransaction(True)
                '=========================================================================================================================
                If RecordInSync Then
                    ' Hard delete, keyed on the GUID text form that the inserts store.
                    Using deleteCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ResourceType] = @ResourceType", dbConnection.Connection, dbTran)
                        deleteCmd.CommandType = System.Data.CommandType.Text

                        Try
                            deleteCmd.Parameters.AddWithValue("@ResourceType", ResourceType.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _return.Success = False
                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' Soft delete. Other columns, including ModifiedDateTime, are left untouched.
                    Using deleteCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceType] = @ResourceType", dbConnection.Connection, dbTran)
                        deleteCmd.CommandType = System.Data.CommandType.Text

                        Try
                            deleteCmd.Parameters.AddWithValue("@ResourceType", ResourceType.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _return.Success = False
                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                '=========================================================================================================================

                dbTran.Commit()
            End Using
        End Using
        Return _return
    End Function

    ''' <summary>
    ''' Applies the same hard-or-soft delete rule as DeleteResourceTypeToSyncAsync to many keys with
    ''' a single statement that uses an IN list.
    ''' </summary>
    Public Async Function DeleteResourceTypeListToSyncAsync(RecordInSync As Boolean,
                                                    syncResourceTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim _return As New ServerReplyContext
        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        '=========================================================================================================================

        Dim whereClause As String = ""
        ' Each GUID is quoted and joined with commas. Two keys a and b give "'a','b'", which goes
        ' inside "In (...)".
        For Each g In syncResourceTypeGuids
            If whereClause <> "" Then whereClause &= ","
            whereClause &= $"'{g.ToString}'"
        Next

        Using dbConnection As New DatabaseConnection
            Using dbTran = dbConnection.Connection.BeginTransaction(True)
                '=========================================================================================================================
                If RecordInSync Then
                    ' Removes every listed row in one statement, inside the transaction.
                    Using deleteCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ResourceType] In (" & whereClause & ")", dbConnection.Connection, dbTran)
                        deleteCmd.CommandType = System.Data.CommandType.Text

                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _return.Success = False
                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' Flags every listed row as deleted in one statement.
                    Using deleteCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceType] In (" & whereClause & ")", dbConnection.Connection, dbTran)
                        deleteCmd.CommandType = System.Data.CommandType.Text

                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _return.Success = False
                            _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                '=========================================================================================================================

                dbTran.Commit()
            End Using
        End Using
        Return _return
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment that is wrapped in parentheses and combined with the
    ''' RecordDeleted = 0 filter. For example, the predicate "tblResourceType.ResourceGroup = 'x'"
    ''' gives "Select * from tblResourceType where (tblResourceType.ResourceGroup = 'x') and
    ''' tblResourceType.RecordDeleted = 0 order by tblResourceType.ResourceTypeDsc".
    ''' </summary>
    Public Async Function ResourceTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceTypeModel))
        Dim _return As New ServerLKModelListReplyContext(Of LKResourceTypeModel)
        Dim lookupList As New List(Of LKResourceTypeModel)

        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        '=============================================================================================
        Dim whereClause As String = ""
        ' A sort order from GetLookupListSortOrder is used as it is returned, so it has to include
        ' its own "order by" keyword. An empty result falls back to sorting by description.
        Dim orderBy As String = GetLookupListSortOrder()
        If orderBy = "" Then orderBy = "order by " & tableName & ".ResourceTypeDsc"

        whereClause = LookupSQL()

        ' Without a predicate, only the soft-delete filter applies.
        If Predicate = "" Then
            whereClause &= " where " & tableName & $".RecordDeleted = 0 " & orderBy
        Else
            whereClause &= " where (" & Predicate & ") and " & tableName & $".RecordDeleted = 0 " & orderBy
        End If

        Using dbConnection As New DatabaseConnection
            Using sqlCommand As New Microsoft.Data.Sqlite.SqliteCommand(whereClause, dbConnection.Connection)
                Try
                    sqlCommand.CommandType = System.Data.CommandType.Text

                    ' Every row is mapped through ReadLookup. A mapping exception lands in the
                    ' catch below, and the partial list is then not returned.
                    Using sdr = Await sqlCommand.ExecuteReaderAsync
                        While sdr.Read
                            lookupList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' Set only after all rows are read, so a table with no matching rows yields an
                    ' empty list rather than Nothing.
                    _return.ModelList = lookupList
                Catch ex As Exception
                    _return.Success = False
                    _return.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _return.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommand)
                    Return _return
                End Try
            End Using
        End Using
        Return _return
    End Function

    ''' <summary>
    ''' Reuses ResourceTypeLookupAsync with a key predicate, so a soft-deleted row is not found.
    ''' Model is Nothing when no row matches.
    ''' </summary>
    Public Async Function ResourceTypeLookupItemAsync(ResourceType As Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceTypeModel))
        Dim _return As New ServerLKModelReplyContext(Of LKResourceTypeModel)

        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        ' String.Format writes the GUID in its default hyphenated form, the same text that the
        ' sync methods store.
        Dim lkReply = Await Me.ResourceTypeLookupAsync(String.Format(tableName & ".ResourceType = '{0}'", ResourceType))
        If lkReply.Success Then
            _return.Model = lkReply.ModelList.FirstOrDefault()
        Else
            ' Passes the list lookup's error context through with an empty message.
            _return.SetError(lkReply.ErrorContext, "")
        End If
        Return _return
    End Function

    ''' <summary>
    ''' Filters on the ResourceGroup column and returns every matching row that is not soft-deleted,
    ''' sorted as in ResourceTypeLookupAsync.
    ''' </summary>
    Public Async Function ResourceTypeLookupByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceTypeModel))
        Dim tableName = "tblResourceType"
        If UseMasterDatabase Then tableName &= "Master"

        Return Await Me.ResourceTypeLookupAsync(String.Format("{0}.ResourceGroup = '{1}'", tableName, ResourceGroup))
    End Function

#End Region

#Region "Online Functions..."
    'ONLINE...
    Public Async Function GetResourceTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceTypeModel))
        ' With the default values this gives "IncludeArchive=False&Offset=0&Take=10000", because a
        ' Boolean interpolates as True or False.
        Dim parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' ConfigureAwait(False) means the continuation does not return to the caller's
        ' synchronization context, and the same applies to every online call below.
        Return Await Me.GetModelListAsync(Of ResourceTypeModel)("ResourceType/GetResourceTypeModelList", parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceTypeModelAsync(ResourceType As Guid) As Task(Of ServerModelReplyContext(Of ResourceTypeModel))
        Dim parameters = $"ResourceType={ResourceType}"

        ' Uses the plain "ResourceType" route and passes the key as a query parameter.
        Return Await Me.GetModelAsync(Of ResourceTypeModel)("ResourceType", parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceTypeModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of ResourceTypeModel))
        Dim parameters = $"ResourceGroup={ResourceGroup}"

        Return Await Me.GetModelListAsync(Of ResourceTypeModel)("ResourceType/GetResourceTypeModelListByResourceGroup", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so a failed save leaves the
    ''' model's change tracking in place for another attempt.
    ''' </summary>
    Public Async Function UpdateResourceTypeModelAsync(ResourceTypeModel As ResourceTypeModel) As Task(Of ServerReplyContext)
        Dim _return As ServerReplyContext

        _return = Await Me.UpdateModelAsync("ResourceType", ResourceTypeModel).ConfigureAwait(False)
        If _return.Success Then
            ResourceTypeModel.AcceptAllChanges()
        End If

        Return _return
    End Function

    ''' <summary>
    ''' An empty input returns a new reply without contacting the server. A non-empty list is
    ''' narrowed to added, modified or deleted models, and this can still send an empty list when
    ''' nothing has changed.
    ''' </summary>
    Public Async Function UpdateResourceTypeModelListAsync(ResourceTypeModels As List(Of ResourceTypeModel)) As Task(Of ServerReplyContext)
        If ResourceTypeModels.Count > 0 Then
            Dim updateList = ResourceTypeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim _return = Await Me.UpdateModelListAsync("ResourceType", updateList).ConfigureAwait(False)
            If _return.Success Then
                ' Only the models actually sent have their changes accepted. Unchanged models in
                ' the input are left as they are.
                For Each m In updateList
                    m.AcceptAllChanges()
                Next
            End If

            Return _return
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Async Function GetResourceTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceTypeModel))
        ' Forwards every paging and filter argument unchanged under the "ResourceType" route. The
        ' result holds full ResourceTypeModel objects, the type that
        ' UpdateResourceTypeListToSyncAsync takes.
        Return Await Me.GetToSyncAsync(Of ResourceTypeModel)("ResourceType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class
