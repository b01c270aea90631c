' Keeps a local SQLite table of user groups in step with a remote service, and reads lookup lists
' from that table. ValidateLocalTable has to run before the other local methods so the table
' exists at the expected version; a False reply from it tells the caller that a full resync is
' needed. The sync methods then insert, update or delete rows inside a transaction, and
' RecordInSync decides whether a row is stamped as matching the server or as changed locally and
' still waiting to go up. The lookup methods read rows that are not flagged deleted into
' LKUserGroupModel, while the Get/Update model methods hand off to the inherited remote calls
' under the "UserGroup" key.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every setting at the base class defaults.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Used when a caller has an API key; the unauthorised-service flag defaults to True here, but
    ''' to False in the constructor below.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so any key the base class needs must be supplied some other way.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


#Region "Sync Local DB"

    ''' <summary>
    ''' Reply is True when the table already existed at the current version, and False when it was
    ''' just created or rebuilt. Any failure sets Success to False and stops at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean)
        rc.ReplyObject = True
        ' Every method in this class repeats this naming rule (tblUserGroup, or tblUserGroupMaster
        ' for the master database), so a change to it must be made in all of them.
        Dim localTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            localTableName += "Master"
        End If

        Using localConnection As New DatabaseConnection
            ' Raise this number whenever the create SQL from UserGroupModel changes. Copies stored
            ' at the old number then fail the check below and are dropped and rebuilt.
            Dim CurrentTableVersionNo As Integer = 1
            'local version number
            Dim LocalTableVersionNoResponse = LocalDatabase.GetLocalObjectVersionNo(localTableName, localConnection.Connection)
            If Not LocalTableVersionNoResponse.Success Then
                ' Turns the version lookup failure into a Boolean reply carrying False, so callers
                ' also see that no valid table can be assumed.
                rc = LocalTableVersionNoResponse.AsServerObjectReplyContext(False)
                Return rc
            End If
            'table exists?
            Dim TableExistsResponse = LocalDatabase.TableExists(localTableName, localConnection.Connection)
            If Not TableExistsResponse.Success Then
                ' The TableExists reply goes back to the caller as it is, error and all.
                Return TableExistsResponse
            End If

            ' For example, stored version 0 with the table present leads to a drop, a create and a
            ' False reply. Stored version 1 with the table present skips this block and returns
            ' True.
            If LocalTableVersionNoResponse.ReplyObject <> CurrentTableVersionNo OrElse TableExistsResponse.ReplyObject = False Then
                'Table either does not exits or is not current version
                'Drop if needed
                If TableExistsResponse.ReplyObject Then
                    ' The old table is dropped first so the create statements run against a name
                    ' that no longer exists.
                    Dim dropResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & localTableName & "", localConnection.Connection)
                    If Not dropResponse.Success Then
                        rc.Success = False
                        rc.ErrorContext = dropResponse.ErrorContext
                        Return rc
                    End If
                End If
                'Create table
                Dim createSQL As List(Of String) = UserGroupModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' The statements run in list order on the bare connection, outside any
                ' transaction. If one fails, the statements before it stay applied.
                For Each s In createSQL
                    Dim createResponse = LocalDatabase.ExecuteLocalSQL(s, localConnection.Connection)
                    If Not createResponse.Success Then
                        rc.Success = False
                        rc.ErrorContext = createResponse.ErrorContext
                        Return rc
                    End If
                Next
                ' False here tells the caller that the table is empty and must be filled by a full
                ' resync.
                rc.ReplyObject = False 'i.e. it has been created, indicating a full resync is required.
            End If
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Maps one row of the current reader position by column name. UserGroup is stored as text and
    ''' parsed back to a Guid, so a null or badly formed value throws here; UserGroupLookupAsync
    ''' catches that inside its Try.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKUserGroupModel
        ReadLookup = New LKUserGroupModel
        With ReadLookup
            .UserGroup = Guid.Parse(CType(sdr.Item("UserGroup"), String))
            .UserGroupDsc = CType(sdr.Item("UserGroupDsc"), String)
            .Archive = CType(sdr.Item("Archive"), Boolean)
        End With
    End Function

    ''' <summary>
    ''' Gives only the bare select. UserGroupLookupAsync appends the where clause, which filters out
    ''' deleted rows, and the ordering.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim localTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            localTableName += "Master"
        End If
        LookupSQL = "Select * from " & localTableName & ""
    End Function

    ''' <summary>
    ''' Upserts every model in one transaction. For each item it checks whether the row exists, then
    ''' either updates it or inserts it. The first failure returns early without Commit, and
    ''' disposing the uncommitted transaction rolls back the rows already written.
    ''' </summary>
    Public Async Function UpdateUserGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserGroupModels As List(Of UserGroupModel)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext
        Dim localTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            localTableName += "Master"
        End If

        Using DBCon As New DatabaseConnection()
            Using Trans As Microsoft.Data.Sqlite.SqliteTransaction = DBCon.Connection.BeginTransaction(True)
                Try
                    Dim exists As Boolean
                    ' The three commands are built once and reused for every item. Their
                    ' parameters are cleared on each pass so values from the previous item never
                    ' carry over.
                    Using cmdCheck As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Select [UserGroup] from " & localTableName & " where UserGroup = @UserGroup", DBCon.Connection, Trans)
                    cmdCheck.CommandType = CommandType.Text
                    Using cmdUpdate As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & localTableName & " Set [UserGroup] = @UserGroup,[UserGroupDsc] = @UserGroupDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserGroup]= @UserGroup", DBCon.Connection, Trans)
                    cmdUpdate.CommandType = CommandType.Text
                    ' New rows always start with RecordDeleted = 0, so they show up in lookups
                    ' right away.
                    Using cmdInsert As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & localTableName & "([UserGroup],[UserGroupDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserGroup,@UserGroupDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBCon.Connection, Trans)
                    cmdInsert.CommandType = CommandType.Text

                    For Each item In UserGroupModels
                        ' Reset for each item; otherwise one match would make every later item
                        ' take the update path.
                        exists = False
                        cmdCheck.Parameters.Clear()
                        cmdCheck.Parameters.AddWithValue("@UserGroup", item.UserGroup.ToString)
                        Try
                            ' Any returned row counts as a match. The loop only drains the reader
                            ' so it is closed before the update or insert runs on the same
                            ' connection.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                                Do While sdr.Read
                                    exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheck)
                            Return rc
                        End Try

                        If exists Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@UserGroup", item.UserGroup.ToString)
                                cmdUpdate.Parameters.AddWithValue("@UserGroupDsc", item.UserGroupDsc)
                                cmdUpdate.Parameters.AddWithValue("@Archive", item.Archive)
                                ' In sync: ModifiedDateTime is cleared and LastSyncDateTime set to
                                ' now, so the row matches the server. Not in sync:
                                ' ModifiedDateTime is set to now to mark a pending local change,
                                ' and the model's own LastSyncDateTime is kept. Both times use the
                                ' pattern yyyy-MM-dd HH:mm:ss.fff in local time.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return rc
                            End Try
                        Else
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@UserGroup", item.UserGroup.ToString)
                                cmdInsert.Parameters.AddWithValue("@UserGroupDsc", item.UserGroupDsc)
                                cmdInsert.Parameters.AddWithValue("@Archive", item.Archive)
                                ' Same timestamp rule as the update branch, so an inserted row and
                                ' an updated row end in the same sync state.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return rc
                            End Try

                        End If


                    Next
                    End Using
                    End Using
                    End Using

                Catch ex As Exception
                    ' Catches failures outside the per-command Try blocks, such as building the
                    ' commands. The connection string is attached to the error instead of a
                    ' command dump.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & DBCon.Connection.ConnectionString
                    Return rc
                End Try
                ' Reached only when every item succeeded, since each error path above returns
                ' before this line.
                Trans.Commit()

            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise RecordDeleted is set to 1, which
    ''' hides the row from lookups while it still exists locally. Errors are reported only through
    ''' rc, and the transaction is committed after either branch.
    ''' </summary>
    Public Async Function DeleteUserGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserGroup As Guid) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext
        Dim localTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            localTableName += "Master"
        End If


        Using DBCon As New DatabaseConnection()
            Using Trans As Microsoft.Data.Sqlite.SqliteTransaction = DBCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using SqlLiteCmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & localTableName & " where [UserGroup] = @UserGroup", DBCon.Connection, Trans)
                        SqlLiteCmd.CommandType = CommandType.Text
                        Try
                            ' The Guid is bound in the same string form that the upsert stores, so
                            ' the text comparison matches.
                            SqlLiteCmd.Parameters.AddWithValue("@UserGroup", UserGroup.ToString)
                            Await SqlLiteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlLiteCmd)
                        End Try
                    End Using

                Else
                    Using SqlLiteCmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [UserGroup] = @UserGroup", DBCon.Connection, Trans)
                        SqlLiteCmd.CommandType = CommandType.Text
                        Try
                            SqlLiteCmd.Parameters.AddWithValue("@UserGroup", UserGroup.ToString)
                            Await SqlLiteCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlLiteCmd)
                        End Try
                    End Using

                End If

                Trans.Commit()

            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' List form of the single delete. The Guids are written straight into an IN clause, so the
    ''' text matches the stored form without parameters.
    ''' </summary>
    Public Async Function DeleteUserGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserGroupGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext
        Dim localTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            localTableName += "Master"
        End If

        ' For example, two Guids a and b give 'a','b'. The comma goes in only before the second
        ' and later items.
        Dim ids As String = ""
        For Each id In syncUserGroupGuids
            If ids <> "" Then ids += ","
            ids += "'" & id.ToString & "'"
        Next

        Using DBCon As New DatabaseConnection()
            Using Trans As Microsoft.Data.Sqlite.SqliteTransaction = DBCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using SqlLiteCmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & localTableName & " where [UserGroup] In (" & ids & ")", DBCon.Connection, Trans)
                        SqlLiteCmd.CommandType = CommandType.Text
                        Try
                            Await SqlLiteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlLiteCmd)
                        End Try
                    End Using

                Else
                    ' Soft delete: the rows stay until a later in-sync delete removes them, and
                    ' lookups skip them because of the RecordDeleted filter.
                    Using SqlLiteCmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & localTableName & " Set RecordDeleted = 1 where [UserGroup] In (" & ids & ")", DBCon.Connection, Trans)
                        SqlLiteCmd.CommandType = CommandType.Text
                        Try
                            Await SqlLiteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlLiteCmd)
                        End Try
                    End Using

                End If

                Trans.Commit()

            End Using
        End Using
        Return rc
    End Function


#End Region


    ''' <summary>
    ''' Predicate is a raw SQL condition, wrapped in parentheses and joined with AND to the
    ''' RecordDeleted filter. For example, Predicate X gives: Select * from tblUserGroup where (X)
    ''' and tblUserGroup.RecordDeleted = 0 order by tblUserGroup.UserGroupDsc.
    ''' </summary>
    Public Async Function UserGroupLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKUserGroupModel))

        Dim rc As New ServerLKModelListReplyContext(Of LKUserGroupModel)
        Dim LookupModelList As List(Of LKUserGroupModel) = New List(Of LKUserGroupModel)
        Dim LocalTableName As String = "tblUserGroup"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Dim SQL As String = ""
        ' A sort order from the base class takes priority. The description order is used only when
        ' that returns an empty string.
        Dim OrderBy As String = Me.GetLookupListSortOrder
        If OrderBy = "" Then OrderBy = "order by " & LocalTableName & ".UserGroupDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL += " where " & LocalTableName & ".RecordDeleted = 0 " & OrderBy
        Else
            SQL += " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using dbCon As New DatabaseConnection
            ' The query runs without a transaction and reads the committed state of the local
            ' table.
            Using sqliteCmdExists As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(SQL, dbCon.Connection)
                Try
                    sqliteCmdExists.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sqliteCmdExists.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is set only after every row has been read; on an exception it
                    ' keeps its default.
                    rc.ModelList = LookupModelList
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmdExists)
                End Try

            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Builds an equality predicate on the quoted Guid text and reuses the list lookup. Model is
    ''' Nothing when no row matches or the row is soft-deleted.
    ''' </summary>
    Public Async Function UserGroupLookupItemAsync(ByVal UserGroup As Guid) As Task(Of ServerLKModelReplyContext(Of LKUserGroupModel))
        Dim rc As New ServerLKModelReplyContext(Of LKUserGroupModel)
        Dim LocalTableName As String = "tblUserGroup"
        If Me.UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Dim GetrcList As ServerLKModelListReplyContext(Of LKUserGroupModel) = Await UserGroupLookupAsync(String.Format(LocalTableName & ".UserGroup = '{0}'", UserGroup))
        If GetrcList.Success Then
            rc.Model = GetrcList.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is carried over so the caller sees the underlying
            ' failure.
            rc.SetError(GetrcList.ErrorContext, "")
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Sends the request to the remote service as a query string. Take defaults to 10000 records
    ''' per call, starting at Offset.
    ''' </summary>
    Public Async Function GetUserGroupModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of UserGroupModel))
        Dim PramString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of UserGroupModel)("UserGroup/GetUserGroupModelList", PramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model from the remote service by its Guid.
    ''' </summary>
    Public Async Function GetUserGroupModelAsync(ByVal UserGroup As Guid) As Task(Of ServerModelReplyContext(Of UserGroupModel))
        Dim PramString As String = String.Format("UserGroup={0}", UserGroup)
        Return Await Me.GetModelAsync(Of UserGroupModel)("UserGroup", PramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Changes are accepted only on success, so a failed save leaves the model dirty and a retry
    ''' sends it again.
    ''' </summary>
    Public Async Function UpdateUserGroupModelAsync(ByVal UserGroupModel As UserGroupModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await Me.UpdateModelAsync(Of UserGroupModel)("UserGroup", UserGroupModel).ConfigureAwait(False)
        If rc.Success Then UserGroupModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateUserGroupModelListAsync(ByVal UserGroupModels As List(Of UserGroupModel)) As Task(Of ServerReplyContext)
        If UserGroupModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Both flags are checked on every
            ' model because Or does not short-circuit.
            Dim DirtyModels As List(Of UserGroupModel) = (From m In UserGroupModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim rc As ServerReplyContext = Await Me.UpdateModelListAsync(Of UserGroupModel)("UserGroup", DirtyModels).ConfigureAwait(False)
            If rc.Success Then
                ' Only the models that were sent are reset; clean models in the input list are
                ' left as they were.
                For Each m In DirtyModels
                    m.AcceptAllChanges()
                Next
            End If
            Return rc
        Else
            ' An empty input list makes no remote call and returns a fresh reply.
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Pages through server records changed since LastSyncDateTime, scoped by customer, owner and
    ''' split mode, all passed straight to the base sync call.
    ''' </summary>
    Public Async Function GetUserGroupToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of UserGroupModel))
        Return Await Me.GetToSyncAsync(Of UserGroupModel)("UserGroup", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateUserGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserGroupModel As UserGroupModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it follows the same upsert and transaction
        ' path as a batch.
        Return Await UpdateUserGroupListToSyncAsync(RecordInSync, New List(Of UserGroupModel) From {UserGroupModel})
    End Function

End Class
