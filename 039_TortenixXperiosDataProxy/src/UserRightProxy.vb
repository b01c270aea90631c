' Keeps user-right records in a local SQLite table and also reaches a remote service for the same
' records. Every local method picks the table tblUserRight, or tblUserRightMaster when
' UseMasterDatabase is set, so one instance always works against a single table.
' ValidateLocalTable creates or rebuilds that table and should run before the sync, delete and
' lookup methods use it. The sync methods write server data into the table inside a transaction,
' and the lookup methods read it joined to group and contact rows while hiding rows flagged as
' deleted. The record methods build a query string and pass it with a route to the inherited
' service helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


''' <summary>
''' The inherited APIKey, UseMasterDatabase and service-selection settings come from the
''' constructors; UseMasterDatabase decides which local table every method below touches.
''' </summary>
Public Class UserRightProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Leaves every inherited setting at its default, so the local table is tblUserRight unless
    ''' UseMasterDatabase is set later.
    ''' </summary>
    Public Sub New()
        'Do Nothing 
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
    ''' two constructors can pick different services when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set by this overload.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local DB Table"
    ''' <summary>Verifies if the SQLite table is present in the database and the schema is up to date, otherwise will attempt to update the schema.</summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean) 
        ' ReplyObject True means the table was already current; it is set to False only after a
        ' drop-and-create, so callers can tell a rebuild happened.
        Dim SRC As New ServerObjectReplyContext(Of Boolean) With { .ReplyObject = True}
        Dim LocalTable As String = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        Using dbconn As New DatabaseConnection
            ' Schema version this code expects; raising it when the create SQL changes makes every
            ' client drop and recreate its table on the next validation.
            Dim StoredVersion As Integer = 1
            Dim Response As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTable, dbconn.Connection)

            If Not Response.Success Then
                ' A failed version read aborts before any schema change and reports False.
                Return Response.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim LocalTableExists = LocalDatabase.TableExists(LocalTable, dbconn.Connection)

            If Not LocalTableExists.Success Then
                Return LocalTableExists
            End If

            ' Example: a stored version of 0 with the table present drops and recreates it,
            ' version 1 with the table missing only creates it, and version 1 with the table
            ' present changes nothing.
            If Response.ReplyObject <> StoredVersion OrElse Not LocalTableExists.ReplyObject Then
                'Update is required as the schema doesn't match the expected one.
                If LocalTableExists.ReplyObject Then
                    ' Dropping the table discards every local row, including rows with local
                    ' changes not yet sent to the server.
                    Dim Response1 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTable & "", dbconn.Connection)
                    If Not Response1.Success Then
                        SRC.Success = False
                        SRC.ErrorContext = Response1.ErrorContext
                        Return SRC
                    End If
                End If

                ' The create statements run in list order without a transaction, so a failure
                ' part-way leaves the earlier statements applied.
                Dim SQL As List(Of String) = UserRightModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql2Execute In SQL
                    Dim Response1 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql2Execute, dbconn.Connection)
                    If Not Response1.Success Then
                        SRC.Success = False
                        SRC.ErrorContext = Response1.ErrorContext
                        Return SRC
                    End If
                Next

                SRC.ReplyObject = False
            End If
        End Using

        Return SRC
    End Function

#End Region

#Region "Lookups"
    
    ''' <summary>
    ''' Maps one row by column name, so the names must match the select list in LookupSQL;
    ''' Guid.Parse throws if a key column is null or not a GUID.
    ''' </summary>
    Public Shared Function ReadLookup(sdr as Microsoft.Data.Sqlite.SqliteDataReader) As LKUserRightModel
		Return New LKUserRightModel With { _
			.UserRight = Guid.Parse(sdr("UserRight")),
			.UserGroupDsc = sdr("UserGroupDsc"),
			.UserID = Guid.Parse(sdr("UserID")),
			.UserGroup = Guid.Parse(sdr("UserGroup")),
			.FirstName = sdr("FirstName"),
			.LastName = sdr("LastName")}
    End Function
    
    ''' <summary>
    ''' Returns only the select and joins; UserRightLookupAsync appends the WHERE and ORDER BY. The
    ''' inner joins mean a right whose group or contact row is absent locally is never returned.
    ''' </summary>
    Public Function LookupSQL() As String

        Return TransformLookupSQL("Select	tblUserRight.UserRight,
			tblUserGroup.UserGroupDsc,
			tblUserRight.UserID,
			tblUserRight.UserGroup,
			FirstName,
			LastName
			FROM tblUserRight
			inner join tblUserGroup on tblUserGroup.UserGroup=tblUserRight.UserGroup
			inner join tblContact on tblContact.ContactID=UserID
		", UseMasterDatabase)
    End Function

#End Region

#Region "Tracked tblUserRight"
    Public Async Function SelectByUserFunctionKeyAsync(UserID As Guid, FunctionKey As String) As Task(Of ServerModelListReplyContext(Of UserRight_SelectByUserFunctionKeyModel))

        ' A null FunctionKey is sent as an empty value, and escaping keeps characters such as & or
        ' = from splitting the query string.
        Dim SQ As String = $"UserID={UserID}&FunctionKey={Uri.EscapeDataString(If(FunctionKey, String.Empty))}"

        Return Await MyBase.GetModelListAsync(Of UserRight_SelectByUserFunctionKeyModel)("UserRight/SelectByUserFunctionKey", SQ).ConfigureAwait(False)
    End Function

    Public Async Function GetUserRightToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of UserRightModel))

        ' Paging through Offset and Take, and the customer, owner and split-mode filtering, are
        ' left to the inherited helper.
        Return Await MyBase.GetToSyncAsync(Of UserRightModel)("UserRight", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateUserRightToSyncAsync(RecordInSync As Boolean, UserRightModel As UserRightModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list so one record and a batch go through the same
        ' transaction.
        Return Await UpdateUserRightListToSyncAsync(RecordInSync, New List(Of UserRightModel) From {UserRightModel})

    End Function

    ''' <summary>
    ''' Upserts each model: a lookup by key decides between update and insert. Any failure returns
    ''' before Commit, so disposing the uncommitted transaction rolls back rows already written in
    ''' this batch.
    ''' </summary>
    Public Async Function UpdateUserRightListToSyncAsync(RecordInSync As Boolean, UserRightModels As List(Of UserRightModel)) As Task(Of ServerReplyContext)

        Dim sqlUpdate As SqliteCommand
        Dim sqlInsert As SqliteCommand
        Dim sqlExists As SqliteCommand
        Dim LocalTable As String
        Dim SRC As New ServerReplyContext

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        Using sqlConnection As New DatabaseConnection
            Using transaction As SqliteTransaction = sqlConnection.Connection.BeginTransaction(True)

                Try
                    ' The three commands are built once and reused for every model, with
                    ' parameters cleared each time; GUIDs are bound as text so they compare
                    ' against the text keys stored in the table.
                    sqlExists = New SqliteCommand("Select [UserRight] from " & LocalTable & " where UserRight = @UserRight", sqlConnection.Connection, transaction)
                    sqlExists.CommandType = CommandType.Text
                    sqlUpdate = New SqliteCommand("Update " & LocalTable & " Set [UserRight] = @UserRight,[UserID] = @UserID,[UserGroup] = @UserGroup,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserRight]= @UserRight", sqlConnection.Connection, transaction)
                    sqlUpdate.CommandType = CommandType.Text
                    ' Inserts always start with RecordDeleted 0, while the update leaves
                    ' RecordDeleted untouched, so a row already flagged as deleted stays hidden
                    ' after an update.
                    sqlInsert = New SqliteCommand("Insert into " & LocalTable & "([UserRight],[UserID],[UserGroup],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserRight,@UserID,@UserGroup,@ModifiedDateTime,@LastSyncDateTime,0)", sqlConnection.Connection, transaction)
                    sqlInsert.CommandType = CommandType.Text

                    For Each model As UserRightModel In UserRightModels
                        Dim blnExists As Boolean = False

                        sqlExists.Parameters.Clear()
                        sqlExists.Parameters.AddWithValue("@UserRight", model.UserRight.ToString)
                        Try
                            Using dtrSyncStatus As SqliteDataReader = Await sqlExists.ExecuteReaderAsync
                                ' Any row marks the key as present; draining the reader inside
                                ' Using closes it before the update or insert runs on the same
                                ' connection.
                                While dtrSyncStatus.Read
                                    blnExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlExists)
                            Return SRC
                        End Try

                        If blnExists Then
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@UserRight", model.UserRight.ToString)
                                sqlUpdate.Parameters.AddWithValue("@UserID", model.UserID.ToString)
                                sqlUpdate.Parameters.AddWithValue("@UserGroup", model.UserGroup.ToString)
                                ' RecordInSync True means the row now matches the server, so
                                ' ModifiedDateTime is cleared and LastSyncDateTime stamped with
                                ' local time now; False marks a local change by stamping
                                ' ModifiedDateTime and keeping the model's LastSyncDateTime.
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    ' Timestamps are stored as text in yyyy-MM-dd HH:mm:ss.fff
                                    ' form, local time with milliseconds.
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await sqlUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                SRC.Success = False
                                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                Return SRC
                            End Try
                        Else
                            ' Insert
                            Try
                                sqlInsert.Parameters.Clear()
                                sqlInsert.Parameters.AddWithValue("@UserRight", model.UserRight.ToString)
                                sqlInsert.Parameters.AddWithValue("@UserID", model.UserID.ToString)
                                sqlInsert.Parameters.AddWithValue("@UserGroup", model.UserGroup.ToString)
                                ' Same timestamp rule as the update branch, so inserted and
                                ' updated rows carry matching sync state.
                                If RecordInSync Then
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await sqlInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                SRC.Success = False
                                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                Return SRC
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = "Connection String : " & sqlConnection.Connection.ConnectionString
                    Return SRC
                End Try
                ' Reached only when every model was written without error.
                transaction.Commit()
            End Using
        End Using
        Return SRC

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, which hides
    ''' it from the lookups while keeping it in the table. A key with no matching row changes
    ''' nothing and is not reported.
    ''' </summary>
    Public Async Function DeleteUserRightToSyncAsync(RecordInSync As Boolean, UserRight As Guid) As Task(Of ServerReplyContext)
        Dim LocalTable As String

        Dim SRC As New ServerReplyContext 

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        Using sqlConnection As New DatabaseConnection

            Using transaction As SqliteTransaction = sqlConnection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using sqlDelete As New SqliteCommand("Delete from " & LocalTable & " where [UserRight] = @UserRight", sqlConnection.Connection, transaction)
                        sqlDelete.CommandType = CommandType.Text
                        Try
                            sqlDelete.Parameters.AddWithValue("@UserRight", UserRight.ToString)
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The error is recorded in SRC rather than thrown.
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    Using sqlTagDeleted As New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [UserRight] = @UserRight", sqlConnection.Connection, transaction)
                        sqlTagDeleted.CommandType = CommandType.Text
                        Try
                            sqlTagDeleted.Parameters.AddWithValue("@UserRight", UserRight.ToString)
                            Await sqlTagDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlTagDeleted)
                        End Try
                    End Using
                End If

                ' Commit runs on both branches once the statement has been attempted.
                transaction.Commit()
            End Using
        End Using

        Return SRC
    End Function

    ''' <summary>
    ''' Same delete-or-flag rule as DeleteUserRightToSyncAsync, applied to many keys in a single
    ''' statement.
    ''' </summary>
    Public Async Function DeleteUserRightListToSyncAsync(RecordInSync As Boolean, syncUserRightGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim LocalTable As String

        Dim SRC As New ServerReplyContext 

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        ' Builds a quoted, comma-separated list for IN; two GUIDs give 'guid1','guid2'. Guid text
        ' holds only hex digits and hyphens, so it sits directly inside the quotes.
        Dim SyncUserRightGuidsList As String = ""
        For Each userrightguid As Guid In syncUserRightGuids
            If SyncUserRightGuidsList <> "" Then SyncUserRightGuidsList = SyncUserRightGuidsList & ","
            SyncUserRightGuidsList = SyncUserRightGuidsList & "'" & userrightguid.ToString & "'"
        Next 


        ' The Using block on the existing variable disposes the connection when the block ends.
        Dim sqlConnection As New DatabaseConnection
        Using sqlConnection

            Using transaction As SqliteTransaction = sqlConnection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using sqlDelete As New SqliteCommand("Delete from " & LocalTable & " where [UserRight] In (" & SyncUserRightGuidsList & ")", sqlConnection.Connection, transaction)
                        sqlDelete.CommandType = CommandType.Text
                        Try
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    Using sqlTagDeleted As New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [UserRight] In (" & SyncUserRightGuidsList & ")", sqlConnection.Connection, transaction)
                        sqlTagDeleted.CommandType = CommandType.Text
                        Try
                            Await sqlTagDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlTagDeleted)
                        End Try
                    End Using
                End If

                transaction.Commit()
            End Using
        End Using

        Return SRC
    End Function
#End Region

#Region "Lookup LKUserRight" 
    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses, so an OR inside it cannot bypass the
    ''' RecordDeleted filter. Example: predicate tblUserRight.UserID = 'x' yields "... where
    ''' (tblUserRight.UserID = 'x') and tblUserRight.RecordDeleted = 0 order by tblUserRight.UserID"
    ''' when no sort order is set.
    ''' </summary>
    Public Async Function UserRightLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKUserRightModel))
        Dim SRC As New ServerLKModelListReplyContext(Of LKUserRightModel)
        Dim LocalTable As String

        Dim userrightListToSync As New List(Of LKUserRightModel)
        Dim sqlString As String

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        sqlString = ""

        ' The sort order comes from the inherited setting and falls back to ordering by UserID
        ' when that is empty.
        Dim strTransformedOrderBy As String = GetLookupListSortOrder()
        If strTransformedOrderBy = "" Then
            strTransformedOrderBy = "order by " & LocalTable & ".UserID"
        End If

        sqlString = LookupSQL()

        If Predicate = "" Then
            sqlString = sqlString & " where " & LocalTable & ".RecordDeleted = 0 " & strTransformedOrderBy
        Else
            sqlString = sqlString & " where (" & Predicate & ") and " & LocalTable & ".RecordDeleted = 0 " & strTransformedOrderBy
        End If

        Using sqlConnection As New DatabaseConnection

            Using sqlCommand As New SqliteCommand(sqlString, sqlConnection.Connection)

                Try
                    sqlCommand.CommandType = CommandType.Text
                    ' No transaction is opened because this only reads.
                    Using Reader = Await sqlCommand.ExecuteReaderAsync
                        While Reader.Read()
                            userrightListToSync.Add(ReadLookup(Reader))
                        End While
                    End Using
                    ' ModelList is assigned only when the whole read succeeds; on failure it keeps
                    ' the reply's default.
                    SRC.ModelList = userrightListToSync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommand)
                End Try

            End Using
        End Using
        Return SRC
    End Function

    Public Async Function UserRightLookupItemAsync(UserRight As Guid) As Task(Of ServerLKModelReplyContext(Of LKUserRightModel))
        Dim LocalTable As String
        Dim SRC As New ServerLKModelReplyContext(Of LKUserRightModel)

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        ' Reuses the list lookup with a key predicate; the key is unique, so at most one row is
        ' expected.
        Dim Response As ServerLKModelListReplyContext(Of LKUserRightModel) = Await UserRightLookupAsync(String.Format(LocalTable & ".UserRight = '{0}'", UserRight))

        If Response.Success Then
            ' When no row matches, the reply still succeeds but Model is Nothing.
            SRC.Model = Response.ModelList.FirstOrDefault 
        Else
            ' The list lookup's error is passed on so callers see the underlying SQLite failure.
            SRC.SetError(Response.ErrorContext, "")
        End If

        Return SRC
    End Function

    Public Async Function UserRightLookupByUserIDAsync(UserID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKUserRightModel))
        Dim LocalTable As String

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        ' The GUID is formatted in the same hyphenated text form used when rows are written, so
        ' the text comparison matches.
        Return Await UserRightLookupAsync(String.Format("{0}.UserID = '{1}'", LocalTable, UserID))
    End Function

    Public Async Function UserRightLookupByUserGroupAsync(UserGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKUserRightModel))
        Dim LocalTable As String

        LocalTable = "tblUserRight"
        If UseMasterDatabase Then LocalTable = LocalTable & "Master"

        ' Returns every non-deleted right for the group, one per member.
        Return Await UserRightLookupAsync(String.Format("{0}.UserGroup = '{1}'", LocalTable, UserGroup))
    End Function

#End Region

#Region "Record tblUserRight"

    Public Async Function GetUserRightModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of UserRightModel))

        ' Booleans are rendered as True or False in the query string.
        Dim SQ As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await MyBase.GetModelListAsync(Of UserRightModel)("UserRight/GetUserRightModelList", SQ).ConfigureAwait(False)
    End Function

    Public Async Function GetUserRightModelAsync(UserRight As Guid) As Task(Of ServerModelReplyContext(Of UserRightModel))

        Dim SQ As String = $"UserRight={UserRight}"

        ' Fetches one model by key through the single-model route, unlike the list routes above.
        Return Await MyBase.GetModelAsync(Of UserRightModel)("UserRight", SQ).ConfigureAwait(False)
    End Function

    Public Async Function GetUserRightModelListByUserIDAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of UserRightModel))

        Dim SQ As String = $"UserID={UserID}"

        Return Await MyBase.GetModelListAsync(Of UserRightModel)("UserRight/GetUserRightModelListByUserID", SQ).ConfigureAwait(False)
    End Function

    Public Async Function GetUserRightModelListByUserGroupAsync(UserGroup As Guid) As Task(Of ServerModelListReplyContext(Of UserRightModel))

        Dim SQ As String = $"UserGroup={UserGroup}"

        Return Await MyBase.GetModelListAsync(Of UserRightModel)("UserRight/GetUserRightModelListByUserGroup", SQ).ConfigureAwait(False)
    End Function

    Public Async Function UpdateUserRightModelAsync(UserRightModel As UserRightModel) As Task(Of ServerReplyContext)

        ' The model is passed to the inherited update helper, which reports success or failure in
        ' the reply.
        Dim SRC As ServerReplyContext = Await MyBase.UpdateModelAsync(Of UserRightModel)("UserRight", UserRightModel).ConfigureAwait(False)

        ' Changes are accepted only after the server confirms, so a failed model keeps its pending
        ' state and can be sent again.
        If SRC.Success Then UserRightModel.AcceptAllChanges()

        Return SRC

    End Function

    Public Async Function UpdateUserRightModelListAsync(UserRightModels As List(Of UserRightModel)) As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext
        Dim updateList As List(Of UserRightModel)

        If UserRightModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; if none qualify, the service is
            ' still called with an empty list.
            updateList = (From m As UserRightModel In UserRightModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            SRC = Await MyBase.UpdateModelListAsync(Of UserRightModel)("UserRight", updateList).ConfigureAwait(False)

            If SRC.Success Then
                ' Only the models that were sent are marked as accepted; unchanged ones were never
                ' touched.
                For Each M As UserRightModel In updateList
                    M.AcceptAllChanges()
                Next

            End If
            Return SRC
        Else
            ' An empty input returns a fresh reply without calling the service.
            Return New ServerReplyContext
        End If

    End Function

#End Region

End Class
