' Keeps a local SQLite table of user group rights in step with a remote service. The
' UseMasterDatabase flag, set by the constructors, picks between a normal table and one with a
' "Master" suffix. ValidateLocalTable creates the table, or drops and rebuilds it when its stored
' version differs from the model version. Local writes upsert, delete or flag rows inside one
' transaction per call, and set ModifiedDateTime or LastSyncDateTime depending on RecordInSync.
' Lookups append a where clause that hides rows flagged RecordDeleted and map each row through
' ReadLookup. Remote retrieval, update and sync calls pass endpoint names and query strings to
' base-class helpers.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class UserGroupRightProxy : Inherits TortenixBaseProxy

#Region "Initialisation"

    ''' <summary>
    ''' Sets none of UseMasterDatabase, UseUnauthorisedAPIService or APIKey, so they keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' below, so the two constructors behave differently when the argument is omitted.
    ''' </summary>
    Public Sub New(APIKey As String,
                   Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set here, and UseUnauthorisedAPIService defaults to False, unlike the API-key
    ''' overload above.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database"

    ''' <summary>
    ''' Check whether the local database requires an upgrade or not
    ''' Posible Success outcomes include:
    '''     True: The table was valididated against the current database version and does not required any upgrades.
    '''     False: The table was created or upgraded.
    ''' </summary>
    ''' <returns></returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        'Initialise
        Dim strReturn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Variables
        Dim iModelVersionNo As Integer = 1

        ' Every local method in this class builds the name the same way, giving
        ' "tblUserGroupRight" or "tblUserGroupRightMaster", so the master and normal tables never
        ' share rows.
        Dim strObjectName As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then strObjectName &= "Master"

        'Data Processing
        Using dbConn As New DatabaseConnection

            'Get then assign the version number
            Dim iLocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strObjectName, dbConn.Connection)
            ' A failed version lookup is passed back converted to a Boolean reply with False as
            ' its value, so the caller sees that error instead of a version mismatch.
            If Not iLocalVersionNo.Success Then Return iLocalVersionNo.AsServerObjectReplyContext(False)

            'Get the Table Definition
            Dim blnTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strObjectName, dbConn.Connection)
            ' The existence reply is already a Boolean reply, so a failure is returned as it is.
            If Not blnTableExists.Success Then Return blnTableExists

            'Set the Return values
            If iLocalVersionNo.ReplyObject <> iModelVersionNo OrElse Not blnTableExists.ReplyObject Then

                'Upgrade Table Definition
                If blnTableExists.ReplyObject Then
                    ' Dropping the table discards all of its local rows before the rebuild.
                    ' Example: a stored version of 0 with the table present gives a drop, a
                    ' recreate and a reply of False; a stored version of 1 with the table present
                    ' skips this block and the reply stays True.
                    Dim dscDrop = LocalDatabase.ExecuteLocalSQL($"Drop table {strObjectName}", dbConn.Connection)
                    If Not dscDrop.Success Then
                        strReturn.Success = False
                        strReturn.ErrorContext = dscDrop.ErrorContext
                        Return strReturn
                    End If
                End If

                'Create the Update Query
                Dim lstUpdateQuery As List(Of String) = UserGroupRightModel.GetCreateSQLite(Me.UseMasterDatabase)

                ' The create statements run in list order. The first failure returns its error,
                ' and statements that already ran are not undone here, because no transaction
                ' wraps this loop.
                For Each strExec As String In lstUpdateQuery
                    Dim dscCreate = LocalDatabase.ExecuteLocalSQL(strExec, dbConn.Connection)
                    If Not dscCreate.Success Then
                        strReturn.Success = False
                        strReturn.ErrorContext = dscCreate.ErrorContext
                        Return strReturn
                    End If
                Next

                'Set the Reply Object
                strReturn.ReplyObject = False

            End If

        End Using

        'return
        Return strReturn

    End Function

    ''' <summary>
    ''' Reads a lookup model from the current row of the data reader.
    ''' </summary>
    ''' <param name="sdr"></param>
    ''' <returns></returns>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKUserGroupRightModel

        ' Maps one reader row to a lookup model. The caller must already have advanced the reader
        ' with Read before calling this.
        Dim model As New LKUserGroupRightModel

        With model
            ' The two key columns hold text written from Guid.ToString by the update methods. A
            ' null or malformed value makes Guid.Parse throw, and UserGroupRightLookupAsync
            ' catches and reports that error.
            .UserGroupRight = Guid.Parse(sdr("UserGroupRight"))
            .UserGroup = Guid.Parse(sdr("UserGroup"))
            ' The remaining columns are assigned straight from the reader's Object values and rely
            ' on implicit conversion to the model's property types.
            .FunctionKey = sdr("FunctionKey")
            .ReadAccess = sdr("ReadAccess")
            .WriteAccess = sdr("WriteAccess")
            .ExecuteAccess = sdr("ExecuteAccess")
        End With

        Return model

    End Function

    ''' <summary>
    ''' Returns a bare select with no where or order clause. UserGroupRightLookupAsync appends the
    ''' filter and sort order to this text.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim struserGroupRights As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then struserGroupRights &= "Master"

        Dim strReturn As String = $"Select * from {struserGroupRights}"

        Return strReturn

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so single and bulk writes share the same
    ''' transaction and timestamp rules.
    ''' </summary>
    Public Async Function UpdateUserGroupRightToSyncAsync(RecordInSync As Boolean, UserGroupRightModel As UserGroupRightModel) As Task(Of ServerReplyContext)

        'Data Processing
        Return Await Me.UpdateUserGroupRightListToSyncAsync(RecordInSync, New List(Of UserGroupRightModel) From {UserGroupRightModel})

    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction. A failure on any model returns early before the
    ''' commit, so rows written earlier in the same call are rolled back when the transaction is
    ''' disposed.
    ''' </summary>
    Public Async Function UpdateUserGroupRightListToSyncAsync(RecordInSync As Boolean, UserGroupRightModels As List(Of UserGroupRightModel)) As Task(Of ServerReplyContext)

        'Initialise
        Dim srcReturn As New ServerReplyContext

        'Initialise the local variables
        Dim struserGroupRights As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then struserGroupRights &= "Master"

        'Data Processing
        Using dbConn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, the Boolean argument asks for a deferred transaction. All
            ' three commands below are bound to this transaction.
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)

                'Prepare the Command Syntax - check for existence
                Dim strCheckSQL As String = $"Select [UserGroupRight] from {struserGroupRights} where UserGroupRight = @UserGroupRight"
                ' The check, update and insert commands are created once and reused for every
                ' model. Each use clears and re-adds its parameters.
                Dim cmdCheck As New SqliteCommand(strCheckSQL, dbConn.Connection, sqlTran)
                cmdCheck.CommandType = CommandType.Text

                'Prepare the Command Syntax - Update
                Dim strUpdateSQL As String = $"Update {struserGroupRights} Set [UserGroupRight] = @UserGroupRight,[UserGroup] = @UserGroup,[FunctionKey] = @FunctionKey,[ReadAccess] = @ReadAccess,[WriteAccess] = @WriteAccess,[ExecuteAccess] = @ExecuteAccess,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserGroupRight]= @UserGroupRight"
                Dim cmdUpdate As New SqliteCommand(strUpdateSQL, dbConn.Connection, sqlTran)
                cmdUpdate.CommandType = CommandType.Text

                'Prepare the Command Syntax - Insert
                Dim strInsertSQL As String = $"Insert into {struserGroupRights}([UserGroupRight],[UserGroup],[FunctionKey],[ReadAccess],[WriteAccess],[ExecuteAccess],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserGroupRight,@UserGroup,@FunctionKey,@ReadAccess,@WriteAccess,@ExecuteAccess,@ModifiedDateTime,@LastSyncDateTime,0)"
                Dim cmdInsert As New SqliteCommand(strInsertSQL, dbConn.Connection, sqlTran)
                cmdInsert.CommandType = CommandType.Text

                Try

                    'Execute the Database Command
                    For Each m In UserGroupRightModels

                        'Instansiate variables
                        Dim blnRecordExists As Boolean = False

                        'Check the existence
                        cmdCheck.Parameters.Clear()
                        ' IDs are compared as Guid.ToString text, the same form the insert stores,
                        ' so matching depends on that format staying the same.
                        cmdCheck.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                        Try

                            ' The rows are read only to learn whether any exist. A single matching
                            ' row is enough to switch to the update branch.
                            Using sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                                Do While sdr.Read
                                    blnRecordExists = True
                                Loop
                            End Using

                        Catch ex As Exception

                            'Set the Error Context
                            srcReturn.Success = False
                            ' The early return leaves the transaction uncommitted. The Finally
                            ' block below still disposes all three commands.
                            srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdCheck)

                            'Return
                            Return srcReturn

                        End Try

                        'Decide which command to execute
                        If blnRecordExists Then

                            'Prepare
                            cmdUpdate.Parameters.Clear()
                            Try

                                'Update
                                cmdUpdate.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                                cmdUpdate.Parameters.AddWithValue("@UserGroup", m.UserGroup.ToString)
                                cmdUpdate.Parameters.AddWithValue("@FunctionKey", m.FunctionKey)
                                cmdUpdate.Parameters.AddWithValue("@ReadAccess", m.ReadAccess)
                                cmdUpdate.Parameters.AddWithValue("@WriteAccess", m.WriteAccess)
                                cmdUpdate.Parameters.AddWithValue("@ExecuteAccess", m.ExecuteAccess)
                                ' For an in-sync record, ModifiedDateTime is cleared and
                                ' LastSyncDateTime is set to now. Otherwise ModifiedDateTime is
                                ' set to now and the model's own LastSyncDateTime is kept. Both
                                ' use the text format yyyy-MM-dd HH:mm:ss.fff.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Date.Now is local time, so stored timestamps are local times
                                    ' with millisecond precision.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' The model's existing LastSyncDateTime is written back in the
                                    ' same text format, so marking a row as modified does not lose
                                    ' its last sync time.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                ' The update also sets UserGroupRight to the same value it matches
                                ' on, so the key of the row is unchanged.
                                Await cmdUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception

                                'Set the Error Context
                                srcReturn.Success = False
                                srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)

                                'Return
                                Return srcReturn

                            End Try

                        Else

                            'Prepare
                            cmdInsert.Parameters.Clear()
                            ' The insert mirrors the update's parameters and timestamp rules. The
                            ' SQL itself sets RecordDeleted to 0, so new rows appear in lookups at
                            ' once.
                            Try

                                'Insert
                                cmdInsert.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                                cmdInsert.Parameters.AddWithValue("@UserGroup", m.UserGroup.ToString)
                                cmdInsert.Parameters.AddWithValue("@FunctionKey", m.FunctionKey)
                                cmdInsert.Parameters.AddWithValue("@ReadAccess", m.ReadAccess)
                                cmdInsert.Parameters.AddWithValue("@WriteAccess", m.WriteAccess)
                                cmdInsert.Parameters.AddWithValue("@ExecuteAccess", m.ExecuteAccess)
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await cmdInsert.ExecuteNonQueryAsync

                            Catch ex As Exception

                                'Set the Error Context
                                srcReturn.Success = False
                                srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)

                                'Return
                                Return srcReturn

                            End Try

                        End If

                    Next

                Catch ex As Exception

                    'Set the Error Context
                    srcReturn.Success = False
                    srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' This outer handler covers failures outside the per-command handlers, so it
                    ' records the connection string instead of a command description.
                    srcReturn.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString

                    'Return
                    Return srcReturn

                Finally
                    ' Finally runs on every exit from the Try, including each early Return above,
                    ' so the commands are always disposed.
                    cmdCheck.Dispose()
                    cmdUpdate.Dispose()
                    cmdInsert.Dispose()
                End Try

                'Commit
                sqlTran.Commit()

            End Using
        End Using

        'Return
        Return srcReturn

    End Function

    ''' <summary>
    ''' With RecordInSync, the row is removed outright. Otherwise only RecordDeleted is set to 1, so
    ''' the row stays in the table but the lookup methods filter it out.
    ''' </summary>
    Public Async Function DeleteUserGroupRightToSyncAsync(RecordInSync As Boolean, UserGroupRight As Guid) As Task(Of ServerReplyContext)

        'Initialise
        Dim srcReturn As New ServerReplyContext

        'Initialise the local variables
        Dim struserGroupRights As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then struserGroupRights &= "Master"

        'Sql Command String
        Dim cmdDelete As SqliteCommand
        Dim cmdReflected As SqliteCommand

        'Data Processing
        Using dbConn As New DatabaseConnection
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)

                ' Errors in either branch are recorded in the reply, and execution still continues
                ' to the commit below.
                If RecordInSync Then

                    'Prepare the sql command string
                    cmdDelete = New SqliteCommand("Delete from " & struserGroupRights & " where [UserGroupRight] = @UserGroupRight", dbConn.Connection, sqlTran)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text

                        Try
                            ' The ID is bound as Guid.ToString text, matching how the upsert
                            ' stores UserGroupRight.
                            cmdDelete.Parameters.AddWithValue("@UserGroupRight", UserGroupRight.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception

                            'Set the Error Context
                            srcReturn.Success = False
                            srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)

                        End Try

                    End Using

                Else

                    'Prepare the sql command string
                    cmdReflected = New SqliteCommand("Update " & struserGroupRights & " Set RecordDeleted = 1 where [UserGroupRight] = @UserGroupRight", dbConn.Connection, sqlTran)
                    Using cmdReflected
                        cmdReflected.CommandType = CommandType.Text

                        Try
                            cmdReflected.Parameters.AddWithValue("@UserGroupRight", UserGroupRight.ToString)
                            Await cmdReflected.ExecuteNonQueryAsync
                        Catch ex As Exception

                            'Set the Error Context
                            srcReturn.Success = False
                            srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdReflected)

                        End Try

                    End Using

                End If

                'Commit
                sqlTran.Commit()

            End Using
        End Using

        'Return
        Return srcReturn

    End Function

    ''' <summary>
    ''' This method does not update the sync flags and should be used when the server update is successfull
    ''' </summary>
    ''' <param name="syncUserGroupRightGuids"></param>
    ''' <returns></returns>
    Public Async Function DeleteUserGroupRightListToSyncAsync(RecordInSync As Boolean, syncUserGroupRightGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        'Initialise
        Dim srcReturn As New ServerReplyContext

        'Initialise the local variables
        Dim struserGroupRights As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then struserGroupRights &= "Master"

        ' Builds a quoted, comma-separated list for the In clause. Example: two GUIDs A and B give
        ' 'A','B', and an empty input list leaves the string empty.
        Dim strInIDs As String = ""
        For Each str As Guid In syncUserGroupRightGuids
            If strInIDs <> "" Then strInIDs &= ","
            strInIDs &= "'" & str.ToString & "'"
        Next

        'Sql Command String
        Dim cmdDelete As SqliteCommand
        Dim cmdReflected As SqliteCommand

        'Data Processing
        Using dbConn As New DatabaseConnection
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)

                ' RecordInSync chooses between a physical delete and setting RecordDeleted, the
                ' same split as the single-record delete, but applied to every listed ID in one
                ' statement.
                If RecordInSync Then

                    'Prepare the sql command string
                    cmdDelete = New SqliteCommand("Delete from " & struserGroupRights & " where [UserGroupRight] In (" & strInIDs & ")", dbConn.Connection, sqlTran)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text

                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception

                            'Set the Error Context
                            srcReturn.Success = False
                            srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)

                        End Try

                    End Using

                Else

                    'Prepare the sql command string
                    cmdReflected = New SqliteCommand("Update " & struserGroupRights & " Set RecordDeleted = 1 where [UserGroupRight] In (" & strInIDs & ")", dbConn.Connection, sqlTran)
                    Using cmdReflected
                        cmdReflected.CommandType = CommandType.Text

                        Try
                            Await cmdReflected.ExecuteNonQueryAsync
                        Catch ex As Exception

                            'Set the Error Context
                            srcReturn.Success = False
                            srcReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            srcReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdReflected)

                        End Try

                    End Using

                End If

                'Commit
                sqlTran.Commit()

            End Using
        End Using

        'Return
        Return srcReturn

    End Function

    'Get Functions to return a lookup list from the local database
    Public Async Function UserGroupRightLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKUserGroupRightModel))

        'Initialise
        Dim srmReturn As New ServerLKModelListReplyContext(Of LKUserGroupRightModel)
        Dim lstModels As New List(Of LKUserGroupRightModel)

        'Initialise the local variables
        Dim struserGroupRights As String = "tblUserGroupRight"
        If Me.UseMasterDatabase Then struserGroupRights &= "Master"

        'Variables
        Dim strPredicate As String = ""
        ' A sort order from the base class takes precedence. When it is empty, results are ordered
        ' by the UserGroup column of the current table.
        Dim strSortOrder As String = Me.GetLookupListSortOrder
        If strSortOrder = "" Then strSortOrder = $"order by {struserGroupRights}.UserGroup"

        'Getting the where clause
        strPredicate = Me.LookupSQL

        ' The caller's predicate is placed verbatim in parentheses and combined with the
        ' RecordDeleted filter. Example: "tblUserGroupRight.UserGroup = 'X'" gives "Select * from
        ' tblUserGroupRight where (tblUserGroupRight.UserGroup = 'X') and
        ' tblUserGroupRight.RecordDeleted = 0 order by tblUserGroupRight.UserGroup".
        If Predicate = "" Then
            strPredicate &= $" where {struserGroupRights}.RecordDeleted = 0 " & strSortOrder
        Else
            strPredicate &= $" where ({Predicate}) and {struserGroupRights}.RecordDeleted = 0 " & strSortOrder
        End If

        'Data Processing
        Using dbConn As New DatabaseConnection
            ' This is a read only, so no transaction is opened.
            Using sqlComm As New SqliteCommand(strPredicate, dbConn.Connection)

                Try
                    sqlComm.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                        Do While sdr.Read()
                            lstModels.Add(UserGroupRightProxy.ReadLookup(sdr))
                        Loop
                    End Using

                    ' The list is assigned only after every row has been read. If any row fails,
                    ' ModelList is not assigned and the error is reported instead.
                    srmReturn.ModelList = lstModels
                Catch ex As Exception

                    'Set the Error Message
                    srmReturn.Success = False
                    srmReturn.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    srmReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlComm)

                End Try

            End Using
        End Using

        'Return the models
        Return srmReturn

    End Function

    ''' <summary>
    ''' Filters the list lookup on the table-qualified key. String.Format renders the Guid in the
    ''' same hyphenated form the writes store.
    ''' </summary>
    Public Async Function UserGroupRightLookupItemAsync(UserGroupRight As Guid) As Task(Of ServerLKModelReplyContext(Of LKUserGroupRightModel))

        'Initialisation
        Dim srmReturn As New ServerLKModelReplyContext(Of LKUserGroupRightModel)

        'Initialise the local variables
        Dim struserGroupRights As String = If(
            Me.UseMasterDatabase,
            "tblUserGroupRightMaster",
            "tblUserGroupRight"
        )

        'Data Processing
        Dim srmLookup As ServerLKModelListReplyContext(Of LKUserGroupRightModel)
        srmLookup = Await UserGroupRightLookupAsync(
            String.Format(struserGroupRights & ".UserGroupRight = '{0}'", UserGroupRight)
        )
        If srmLookup.Success Then
            ' FirstOrDefault yields Nothing when no row matches or the row is flagged deleted, and
            ' the reply still counts as successful.
            srmReturn.Model = srmLookup.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is copied into this single-item reply, so callers
            ' see the original failure.
            srmReturn.SetError(srmLookup.ErrorContext, "")
        End If


        'Return the result
        Return srmReturn

    End Function

    'This should be used when you want to use the lookup list to search or refine the list of lookup items
    Public Async Function UserGroupRightLookupByUserGroupAsync(UserGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKUserGroupRightModel))

        'Initialise the local variables
        Dim struserGroupRights As String = If(
            Me.UseMasterDatabase,
            "tblUserGroupRightMaster",
            "tblUserGroupRight"
        )


        'Return the list
        Return Await UserGroupRightLookupAsync(
            String.Format("{0}.UserGroup = '{1}'", struserGroupRights, UserGroup)
        )

    End Function

#End Region

#Region "Retrieval Methods"

    ''' <summary>
    ''' This method will retrieve the list of models from the online database
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <returns></returns>
    Public Async Function GetUserGroupRightModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of UserGroupRightModel))

        ' Booleans format as True or False. Example: the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim strQuery As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
        ' context, since nothing after the await depends on that context.
        Dim srmModels = Await Me.GetModelListAsync(Of UserGroupRightModel)("UserGroupRight/GetUserGroupRightModelList", strQuery).ConfigureAwait(False)

        Return srmModels

    End Function

    Public Async Function GetUserGroupRightModelAsync(UserGroupRight As Guid) As Task(Of ServerModelReplyContext(Of UserGroupRightModel))

        ' The whole query is the single key pair. The endpoint is the bare controller name
        ' "UserGroupRight" rather than a named action.
        Dim strQuery As String = String.Format("UserGroupRight={0}", UserGroupRight)
        Dim srMode = Await Me.GetModelAsync(Of UserGroupRightModel)("UserGroupRight", strQuery).ConfigureAwait(False)

        Return srMode

    End Function

    Public Async Function GetUserGroupRightModelListByUserGroupAsync(UserGroup As Guid) As Task(Of ServerModelListReplyContext(Of UserGroupRightModel))

        ' Asks the service for every right of one user group, keyed by the group's GUID.
        Dim strQuery As String = String.Format("UserGroup={0}", UserGroup)
        Dim srmModels = Await Me.GetModelListAsync(Of UserGroupRightModel)("UserGroupRight/GetUserGroupRightModelListByUserGroup", strQuery).ConfigureAwait(False)

        Return srmModels

    End Function

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Attempt to use the local models to create a new set of instances on the remote database
    ''' </summary>
    ''' <param name="UserGroupRightModel"></param>
    ''' <returns></returns>
    Public Async Function UpdateUserGroupRightModelAsync(UserGroupRightModel As UserGroupRightModel) As Task(Of ServerReplyContext)

        ' Changes are accepted only after a successful remote update, so a failed call leaves the
        ' model still reporting its pending changes.
        Dim srcReturn = Await Me.UpdateModelAsync(Of UserGroupRightModel)("UserGroupRight", UserGroupRightModel).ConfigureAwait(False)
        If srcReturn.Success Then UserGroupRightModel.AcceptAllChanges()
        Return srcReturn

    End Function

    ''' <summary>
    ''' An empty input list returns a new default reply without calling the remote service.
    ''' </summary>
    Public Async Function UpdateUserGroupRightModelListAsync(UserGroupRightModels As List(Of UserGroupRightModel)) As Task(Of ServerReplyContext)

        'Get the added or modified records
        If UserGroupRightModels.Count > 0 Then

            'Get only the added or modified records
            Dim lstAddedorModified As List(Of UserGroupRightModel) = (
                From m In UserGroupRightModels
                Where m.IsAddedOrModified Or m.IsDeleted
                Select CType(m, UserGroupRightModel)
            ).ToList

            'Update the remote
            Dim srcReturn = Await Me.UpdateModelListAsync(Of UserGroupRightModel)("UserGroupRight", lstAddedorModified).ConfigureAwait(False)
            ' Only the models actually sent have their changes accepted. Unchanged models were
            ' filtered out before the call and are left as they are.
            If srcReturn.Success Then
                For Each Model In lstAddedorModified
                    Model.AcceptAllChanges()
                Next
            End If
            Return srcReturn

        Else
            ' No remote call is made for an empty list.
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "Sync Methods"

    ''' <summary>
    ''' Passes the entity name and every sync argument unchanged to the base GetToSyncAsync helper,
    ''' typed for full UserGroupRightModel items.
    ''' </summary>
    Public Async Function GetUserGroupRightToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of UserGroupRightModel))

        'Initialise
        Return Await Me.GetToSyncAsync(Of UserGroupRightModel)("UserGroupRight", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

End Class
