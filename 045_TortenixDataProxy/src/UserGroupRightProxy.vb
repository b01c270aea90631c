' Gives callers two views of user group rights: remote calls through the inherited base proxy that
' list, fetch and save UserGroupRightModel records, and a local SQLite copy in tblUserGroupRight,
' or tblUserGroupRightMaster when the master flag is set, that serves sync and lookups. Each local
' operation first calls ValidateLocalTable, which creates or rebuilds the table against version 1
' recorded in tblSyncTables and caches the name so later calls skip the checks. Sync methods write
' rows received from the server by insert or update, and delete them either outright or by setting
' RecordDeleted. Lookup methods read only rows with RecordDeleted = 0, building on LookupSQL and
' mapping each row with ReadLookup. Failures are reported through Success and ErrorContext on the
' returned reply objects.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Reflection

''' <summary>
''' All server traffic goes through the inherited GetListAsync, GetAsync, UpdateAsync,
''' UpdateListAsync and GetToSyncAsync; local work goes through the inherited LocalDatabase and its
''' shared connection.
''' </summary>
Public Class UserGroupRightProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The key is stored on the inherited APIKey property after base construction, so the base
    ''' proxy can use it for its requests.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#End Region

#Region "Local Database Functions"
    ''' <summary>
    ''' Returns ReplyObject True when the table was already current and False when this call created
    ''' or rebuilt it; Success False carries the error of the first failing step. Once a name is in
    ''' ValidatedObjectList, later calls return True at once without touching the database.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cmd As New ServerObjectReplyContext(Of Boolean)
        cmd.ReplyObject = True

        ' Master and non-master copies are separate tables, each with its own version row and its
        ' own entry in the validated list.
        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        If Not LocalDatabase.ValidatedObjectList.Contains(strTableName) Then

            ' Required schema version; raising it forces every existing local copy to be dropped
            ' and rebuilt on next validation.
            Dim LocalVersion As Integer = 1

            ' A failure here is converted to a Boolean reply with ReplyObject False before
            ' returning.
            Dim LocalObject = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If Not LocalObject.Success Then
                cmd = LocalObject.AsServerObjectReplyContext(False)
                Return cmd
            End If

            Dim LocalTable = LocalDatabase.TableExists(strTableName)
            If Not LocalTable.Success Then Return LocalTable

            ' Rebuild when the stored version differs or the table is absent. Example: stored
            ' version 0 and table present gives drop, create, index, version row updated to 1,
            ' ReplyObject False; the next call then returns True from the cache.
            If LocalObject.ReplyObject <> LocalVersion OrElse Not LocalTable.ReplyObject Then

                ' Only drop a table that exists, so a first-time create does not fail on the drop.
                ' Dropping discards all locally held rows, including unsynced changes.
                If LocalTable.ReplyObject Then
                    Dim LocalDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If Not LocalDrop.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalDrop.ErrorContext
                        Return cmd
                    End If
                End If

                ' Schema must match the columns written by the sync methods and read by
                ' ReadLookup; the key and UserGroup are stored as text, which is why the Guid
                ' values are passed with ToString and parsed back with Guid.Parse.
                Dim strSQL As New System.Text.StringBuilder
                strSQL.AppendLine("CREATE TABLE " & strTableName & "(")
                strSQL.AppendLine("  [UserGroupRight] [text]  Not NULL Primary Key, ")
                strSQL.AppendLine("  [UserGroup] [text]  Not NULL, ")
                strSQL.AppendLine("  [FunctionKey] [nvarchar]  Not NULL, ")
                strSQL.AppendLine("  [ReadAccess] [bit]  Not NULL, ")
                strSQL.AppendLine("  [WriteAccess] [bit]  Not NULL, ")
                strSQL.AppendLine("  [ExecuteAccess] [bit]  Not NULL, ")
                strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


                Dim LocalCreate = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                strSQL = New Text.StringBuilder
                ' Index on UserGroup supports the per-group lookup and the default sort by
                ' UserGroup.
                strSQL.AppendLine("CREATE INDEX " & strTableName & "_UserGroup On " & strTableName & " (UserGroup)")
                LocalCreate = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                If Not LocalCreate.Success Then
                    cmd.Success = False
                    cmd.ErrorContext = LocalCreate.ErrorContext
                    Return cmd
                End If

                ' A -1 version inserts a fresh tblSyncTables row with version 1; any other value
                ' updates the existing row's VersionNo to LocalVersion.
                If LocalObject.ReplyObject = -1 Then
                    LocalCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strTableName & "',1)")
                    If Not LocalCreate.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalCreate.ErrorContext
                        Return cmd
                    End If
                Else
                    LocalCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LocalVersion & " where TableName = '" & strTableName & "'")
                    If Not LocalCreate.Success Then
                        cmd.Success = False
                        cmd.ErrorContext = LocalCreate.ErrorContext
                        Return cmd
                    End If

                End If
                ' Signals that the table was newly built, so callers can tell a fresh table from a
                ' current one.
                cmd.ReplyObject = False
            End If
            ' Reached both after a rebuild and when the table was already current; any failing
            ' step above returns before this, so a failed validation is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add("" & strTableName & "")
        End If

        Return cmd
    End Function

#End Region

#Region "Lookup SQL"
    ''' <summary>
    ''' Maps the current reader row to a lookup model. Guid.Parse throws if a key column holds text
    ''' that is not a Guid; the lookup callers catch that and report it as an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKUserGroupRightModel
        Dim obj As New LKUserGroupRightModel
        With obj
            .UserGroupRight = Guid.Parse(sdr.Item("UserGroupRight"))
            .UserGroup = Guid.Parse(sdr.Item("UserGroup"))
            .FunctionKey = sdr.Item("FunctionKey")
            .ReadAccess = sdr.Item("ReadAccess")
            .WriteAccess = sdr.Item("WriteAccess")
            .ExecuteAccess = sdr.Item("ExecuteAccess")
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Returns an unfiltered select of all columns; callers append their own where clause,
    ''' including the RecordDeleted filter, and the sort order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Return "Select * from " & strTableName & ""
    End Function

#End Region

#Region "GetListAsync"

    ''' <summary>
    ''' Paging is delegated to the server endpoint. For example, False, 0, 50 gives the query string
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=50; ConfigureAwait(False) lets the continuation
    ''' run without returning to the caller's context.
    ''' </summary>
    Public Async Function GetUserGroupRightListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserGroupRightModel))
        Dim strPara As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of UserGroupRightModel)("UserGroupRight/GetUserGroupRightListAsync", strPara, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "GetAsync"

    ''' <summary>
    ''' The Guid is interpolated in its default hyphenated form, matching the ToString form used for
    ''' the local key column.
    ''' </summary>
    Public Async Function GetUserGroupRightAsync(ByVal UserGroupRight As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of UserGroupRightModel))
        Dim strPara As String = $"UserGroupRight={UserGroupRight}"
        Return Await Me.GetAsync(Of UserGroupRightModel)("UserGroupRight", strPara, UseMaster).ConfigureAwait(False)
    End Function

#End Region


#Region "GetListAsync"

    ''' <summary>
    ''' Same server call pattern as the paged list, but filtered to one user group with no paging
    ''' parameters.
    ''' </summary>
    Public Async Function GetUserGroupRightByUserGroupAsync(ByVal UserGroup As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserGroupRightModel))
        Dim strPara As String = $"UserGroup={UserGroup}"
        Return Await Me.GetListAsync(Of UserGroupRightModel)("UserGroupRight/GetUserGroupRightByUserGroupAsync", strPara, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "UpdateAsync"
    Public Async Function UpdateUserGroupRightAsync(ByVal UserGroupRightModel As UserGroupRightModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext

        cmd = Await Me.UpdateAsync(Of UserGroupRightModel)("UserGroupRight", UserGroupRightModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is reset only after a successful save, so a failed save leaves the model
        ' still marked as changed.
        If cmd.Success Then UserGroupRightModel.AcceptAllChanges()
        Return cmd

    End Function
#End Region

#Region "UpdateListAsync"

    ''' <summary>
    ''' An empty input list returns a new default reply without calling the server.
    ''' </summary>
    Public Async Function UpdateUserGroupRightListAsync(ByVal UserGroupRightModels As List(Of UserGroupRightModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If UserGroupRightModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; a non-empty list with no changes
            ' still makes the server call, with an empty list.
            Dim lstUserGroupRightModels = (From m In UserGroupRightModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd = Await Me.UpdateListAsync(Of UserGroupRightModel)("UserGroupRight", lstUserGroupRightModels, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Tracking is reset only on the models actually sent, and only when the whole
                ' batch succeeded.
                For Each m In lstUserGroupRightModels
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "GetToSyncAsync"

    ''' <summary>
    ''' The local table is validated before the server call, and the flag showing whether it was
    ''' already current is passed on with the paging and LastSyncDateTime arguments. A validation
    ''' failure is returned as an error reply and no server call is made.
    ''' </summary>
    Public Async Function GetUserGroupRightToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncUserGroupRightModel))
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If lkcmd.Success Then
            Return Await Me.GetToSyncAsync(Of syncUserGroupRightModel)("UserGroupRight", lkcmd.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim cmd As New ServerLKModelListReplyContext(Of syncUserGroupRightModel)
            cmd.SetError(lkcmd.ErrorContext, "")
            Return cmd
        End If
    End Function
#End Region

#Region "UpdateToSyncAsync"

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch writes share one code
    ''' path and one validation.
    ''' </summary>
    Public Async Function UpdateUserGroupRightToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserGroupRightModel As syncUserGroupRightModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await Me.UpdateUserGroupRightListToSyncAsync(RecordInSync, New List(Of syncUserGroupRightModel) From {syncUserGroupRightModel}, UseMasterDatabase)
    End Function

#End Region

#Region "UpdateListToSyncAsync"

    ''' <summary>
    ''' Upserts server rows into the local table one by one, reusing three prepared commands and
    ''' clearing their parameters for each model. Check and update failures return at once; an
    ''' insert failure stops the loop and returns the error after cleanup. Rows written before a
    ''' failure are not undone here.
    ''' </summary>
    Public Async Function UpdateUserGroupRightListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserGroupRightModels As List(Of syncUserGroupRightModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"

        ' Existence probe by key; a row found means update, otherwise insert.
        Dim cmdCheckIfExist As New SqliteCommand("Select [UserGroupRight] from " & strTableName & " where UserGroupRight = @UserGroupRight", LocalDatabase.LocalDatabaseConnection)
        cmdCheckIfExist.CommandType = CommandType.Text

        ' The update leaves RecordDeleted as it is, so a row previously marked deleted locally
        ' stays marked after an update.
        Dim cmdUpdate As New SqliteCommand("Update " & strTableName & " Set [UserGroupRight] = @UserGroupRight,[UserGroup] = @UserGroup,[FunctionKey] = @FunctionKey,[ReadAccess] = @ReadAccess,[WriteAccess] = @WriteAccess,[ExecuteAccess] = @ExecuteAccess,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserGroupRight]= @UserGroupRight", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text

        ' Inserted rows always start with RecordDeleted 0.
        Dim cmdInsert As New SqliteCommand("Insert into " & strTableName & "([UserGroupRight],[UserGroup],[FunctionKey],[ReadAccess],[WriteAccess],[ExecuteAccess],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserGroupRight,@UserGroup,@FunctionKey,@ReadAccess,@WriteAccess,@ExecuteAccess,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text

        Dim cmd As New ServerReplyContext
        Try
            For Each m In syncUserGroupRightModels
                Dim blnUpdate As Boolean = False
                ' For a new database the probe is skipped and every model is inserted; a key that
                ' is repeated in the batch then fails on the primary key.
                If LocalDatabase.IsNewDatabase Then
                    blnUpdate = False
                Else
                    cmdCheckIfExist.Parameters.Clear()
                    cmdCheckIfExist.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                    Try
                        ' Reading any row sets the flag; the primary key allows at most one match.
                        Using sdr As SqliteDataReader = Await cmdCheckIfExist.ExecuteReaderAsync
                            While sdr.Read
                                blnUpdate = True
                            End While
                        End Using
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckIfExist)
                        Return cmd
                    End Try
                End If

                If blnUpdate Then
                    cmdUpdate.Parameters.Clear()
                    Try
                        cmdUpdate.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                        cmdUpdate.Parameters.AddWithValue("@UserGroup", m.UserGroup.ToString)
                        cmdUpdate.Parameters.AddWithValue("@FunctionKey", m.FunctionKey)
                        cmdUpdate.Parameters.AddWithValue("@ReadAccess", m.ReadAccess)
                        cmdUpdate.Parameters.AddWithValue("@WriteAccess", m.WriteAccess)
                        cmdUpdate.Parameters.AddWithValue("@ExecuteAccess", m.ExecuteAccess)
                        ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime
                        ' with now; False stamps ModifiedDateTime with now and keeps the model's
                        ' LastSyncDateTime. Times are local and cut to minutes, e.g. 14:05:59 on 2
                        ' March becomes yyyy-MM-dd 14:05 for that day.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        Return cmd
                    End Try
                Else
                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@UserGroupRight", m.UserGroupRight.ToString)
                        cmdInsert.Parameters.AddWithValue("@UserGroup", m.UserGroup.ToString)
                        cmdInsert.Parameters.AddWithValue("@FunctionKey", m.FunctionKey)
                        cmdInsert.Parameters.AddWithValue("@ReadAccess", m.ReadAccess)
                        cmdInsert.Parameters.AddWithValue("@WriteAccess", m.WriteAccess)
                        cmdInsert.Parameters.AddWithValue("@ExecuteAccess", m.ExecuteAccess)
                        ' Same timestamp rule as the update branch, so inserted and updated rows
                        ' record sync state identically.
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        ' Leaves the loop with the error already set; Finally still disposes the
                        ' commands before the reply is returned.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-statement handlers and attaches the connection
            ' string instead of the command text.
            cmd.Success = False
            cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            cmd.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Return cmd
        Finally
            ' Runs on every exit path, including the early Returns inside the loop; only the
            ' commands are disposed, and the shared connection stays open.
            cmdCheckIfExist.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        Return cmd
    End Function
#End Region

#Region "DeleteToSyncAsync"
    ''' <summary>
    ''' A key with no matching row affects nothing and still returns a successful reply; a failing
    ''' statement is reported through the reply, not thrown.
    ''' </summary>
    Public Async Function DeleteUserGroupRightToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserGroupRight As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim cmd As New ServerReplyContext
        ' RecordInSync True removes the row entirely; otherwise it is only marked with
        ' RecordDeleted = 1, which hides it from all lookups here while keeping it in the table.
        If RecordInSync Then
            Dim sqlcmd As New SqliteCommand("Delete from " & strTableName & " where [UserGroupRight] = @UserGroupRight", LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                sqlcmd.CommandType = CommandType.Text
                Try
                    sqlcmd.Parameters.AddWithValue("@UserGroupRight", UserGroupRight.ToString)
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        Else
            Dim sqlcmd As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [UserGroupRight] = @UserGroupRight", LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                sqlcmd.CommandType = CommandType.Text
                Try
                    sqlcmd.Parameters.AddWithValue("@UserGroupRight", UserGroupRight.ToString)
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        End If
        Return cmd
    End Function
#End Region

#Region "DeleteListToSyncAsync"
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as the single delete to many keys in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteUserGroupRightListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserGroupRightGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return lkcmd.ToServerReplyContext

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"
        Dim strIn As String = ""
        ' Builds a quoted, comma-separated key list; two Guids give 'a-guid','b-guid' in their
        ' hyphenated form, which matches the text stored in the key column.
        For Each guid In syncUserGroupRightGuids
            If Not strIn = "" Then
                strIn &= ","
            End If
            strIn &= "'" & guid.ToString & "'"
        Next

        Dim cmd As New ServerReplyContext
        If RecordInSync Then
            Dim sqlcmd As New SqliteCommand("Delete from " & strTableName & " where [UserGroupRight] In (" & strIn & ")", LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                sqlcmd.CommandType = CommandType.Text
                Try
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        Else
            Dim sqlcmd As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [UserGroupRight] In (" & strIn & ")", LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                sqlcmd.CommandType = CommandType.Text
                Try
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        End If
        Return cmd
    End Function
#End Region

#Region "UserGroupRightLookupAsync"
    ''' <summary>
    ''' Predicate is a raw SQL condition appended to the query, so it must use this table's column
    ''' names; an empty string returns all undeleted rows.
    ''' </summary>
    Public Async Function UserGroupRightLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKUserGroupRightModel))
        Dim cmd As New ServerLKModelListReplyContext(Of LKUserGroupRightModel)

        Dim Validate = ValidateLocalTable(UseMasterDatabase)

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"

        If Validate.Success Then
            Dim strPredicate As String = ""

            ' A sort clause from the base proxy takes precedence; when it is empty, rows are
            ' ordered by UserGroup.
            Dim strLookupSortOrder As String = GetLookupListSortOrder()
            If strLookupSortOrder = "" Then strLookupSortOrder = "order by " & strTableName & ".UserGroup"

            strPredicate = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                strPredicate = strPredicate & " where " & strTableName & ".RecordDeleted = 0 " & strLookupSortOrder
            Else
                ' Wrapping the predicate in parentheses keeps an OR inside it from overriding the
                ' RecordDeleted filter. Example: ReadAccess = 1 or WriteAccess = 1 becomes where
                ' (ReadAccess = 1 or WriteAccess = 1) and tblUserGroupRight.RecordDeleted = 0
                ' order by tblUserGroupRight.UserGroup.
                strPredicate = strPredicate & " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strLookupSortOrder
            End If

            Dim lulist = New SqliteCommand(strPredicate, LocalDatabase.LocalDatabaseConnection)

            Using lulist
                Try
                    lulist.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await lulist.ExecuteReaderAsync
                        While sdr.Read
                            cmd.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' A successful read returns here; the catch below returns the error reply with
                    ' the command text attached.
                    Return cmd
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lulist)
                    Return cmd
                End Try
            End Using
        Else
            cmd.Success = False
            cmd.ErrorContext = Validate.ErrorContext
            Return cmd
        End If
    End Function
#End Region

#Region "UserGroupRightLookupItemAsync"
    ''' <summary>
    ''' Returns the single undeleted row for the key; when no row matches, Model is left unassigned
    ''' and the reply is not marked as failed.
    ''' </summary>
    Public Async Function UserGroupRightLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKUserGroupRightModel))

        Dim lkcmd = ValidateLocalTable(UseMasterDatabase)
        If Not lkcmd.Success Then Return New ServerLKModelReplyContext(Of LKUserGroupRightModel) With {.Success = False, .ErrorContext = lkcmd.ErrorContext}

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"

        Dim cmd As New ServerLKModelReplyContext(Of LKUserGroupRightModel)
        ' The key is formatted into the SQL as a quoted hyphenated Guid, the same text form the
        ' sync methods store.
        Dim sqlcmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where UserGroupRight = '{0}' and " & strTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using sqlcmd
            Try
                sqlcmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    ' The primary key gives at most one row, so this assigns the model once or not
                    ' at all.
                    While sdr.Read
                        cmd.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                cmd.Success = False
                cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
            End Try
        End Using
        Return cmd
    End Function
#End Region

#Region "User Lookup By UserGroupAsync"
    ''' <summary>
    ''' Reads the undeleted rights of one user group from the local table, using the base sort order
    ''' when one is set.
    ''' </summary>
    Public Async Function UserGroupRightLookupByUserGroupAsync(ByVal UserGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserGroupRightModel))
        Dim cmd As New ServerModelListReplyContext(Of LKUserGroupRightModel)

        Dim Validate = ValidateLocalTable(UseMasterDatabase)

        Dim strTableName As String = "tblUserGroupRight"
        If UseMasterDatabase = True Then strTableName &= "Master"

        If Validate.Success Then
            Dim strSQL As String = ""

            Dim strLookupSortOrder As String = GetLookupListSortOrder()
            ' The default sort here uses the bare column name rather than a table-qualified one.
            If strLookupSortOrder = "" Then strLookupSortOrder = "order by UserGroup"

            strSQL = LookupSQL(UseMasterDatabase)
            strSQL = strSQL & " where UserGroup = '{0}' and " & strTableName & ".RecordDeleted=0 " & strLookupSortOrder

            ' String.Format puts the Guid in its default hyphenated form into the '{0}'
            ' placeholder.
            Dim lulist = New SqliteCommand(String.Format(strSQL, UserGroup), LocalDatabase.LocalDatabaseConnection)

            Using lulist
                Try
                    lulist.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await lulist.ExecuteReaderAsync
                        While sdr.Read
                            cmd.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lulist)
                    Return cmd
                End Try
            End Using
        Else
            ' Validation errors are copied to the reply and returned through the common Return
            ' below.
            cmd.Success = False
            cmd.ErrorContext = Validate.ErrorContext
        End If
        Return cmd
    End Function
#End Region


End Class
