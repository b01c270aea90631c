' Gives access to job role records in two places: a remote API, through the base proxy's generic
' helpers, and a local SQLite table named "tblJobRole", or "tblJobRoleMaster" when
' UseMasterDatabase is set. ValidateLocalTable creates or rebuilds that table, and the local sync,
' delete and lookup methods all expect it to exist. The sync methods write incoming models inside
' one transaction per call: they insert or update each row, and they delete rows either for good
' or by setting RecordDeleted. The lookup methods read only rows whose RecordDeleted is 0.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class JobRoleProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Leaves the API key, master flag and API service choice at whatever the base proxy defaults
    ''' to.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The API service flag defaults to True here but to False in the overload below, so the two
    ''' constructors differ when the caller leaves it out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so calls that go through the API depend on whatever key the base proxy
    ''' already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Validate Local Table"

    ''' <summary>
    ''' Checks the local table version and existence, recreating the table when required
    ''' </summary>
    ''' <returns>ReplyObject is False when the table was recreated</returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' Starts as True, meaning the table was kept as it was; it turns False only once the table
        ' has been dropped or created.
        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DBConnection As New DatabaseConnection

            ' The schema version this code expects. Any other stored version forces a rebuild; for
            ' example, a stored 2 is not equal to 1, so the table is dropped and created again.
            Dim CurrentVersion As Integer = 1

            Dim VersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DBConnection.Connection)
            If Not VersionReply.Success Then
                ' A failed version read is passed back as a failed Boolean reply with ReplyObject
                ' False, and the existence check is never made.
                Reply = VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If

            Dim ExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DBConnection.Connection)
            If Not ExistsReply.Success Then
                ' The existence reply is returned as it stands, so on failure its ReplyObject is
                ' whatever TableExists put there.
                Return ExistsReply
            End If

            ' There are three cases. If the table exists at version 1, nothing happens. If it is
            ' missing, it is only created. If it exists at another version, it is dropped and then
            ' created.
            If VersionReply.ReplyObject <> CurrentVersion OrElse Not ExistsReply.ReplyObject Then

                If ExistsReply.ReplyObject Then
                    ' The drop runs only when the table exists, because a plain SQLite "Drop
                    ' table" on a missing table fails. Any local rows in the table are lost.
                    Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, DBConnection.Connection)
                    If Not DropReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = DropReply.ErrorContext
                        Return Reply
                    End If
                End If

                ' The statements run in list order, and the loop stops at the first failure and
                ' returns its error, so later statements are not run.
                Dim CreateSQL As List(Of String) = JobRoleModel.GetCreateSQLite(UseMasterDatabase)
                For Each s As String In CreateSQL
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, DBConnection.Connection)
                    If Not CreateReply.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If
                Next

                ' False tells the caller the table was rebuilt in this call.
                Reply.ReplyObject = False

            End If

        End Using

        Return Reply

    End Function

#End Region

#Region "GetJobRoleModel List With Optional IncludeArchive Flag"

    ''' <summary>
    ''' Returns a list of JobRoles
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <remarks>The JobRoleModel database table contains a Archive Field. Archived records are often ignored by the user in the GUI. 
    ''' So by default the value passed will be false, so ajobrole records with a value of true in the archive field will be filtered out by the api,
    ''' however by passing true then archived records will be retrieved.</remarks>
    Public Async Function GetJobRoleModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Int32 = 0, Optional Take As Int32 = 10000) As Task(Of ServerModelListReplyContext(Of JobRoleModel))
        ' Booleans are formatted as "True" or "False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of JobRoleModel)("JobRole/GetJobRoleModelList", parameters).ConfigureAwait(False)
    End Function

#End Region

#Region "Get/Update JobRoleModel List to Sync"

    ''' <summary>
    ''' Updates the given JobRoleModel list
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="JobRoleModels"></param>
    ''' <returns></returns>
    ''' <remarks>RecordInSync = True. JobRoleModels retrieved from master database and require to be written to local database exactly as from master db
    ''' RecordInSync = False. JobRoleModels retrieved from local database and require to be written to master database on server to sync with master db.
    ''' 
    ''' </remarks>
    Public Async Function UpdateJobRoleListToSyncAsync(RecordInSync As Boolean, JobRoleModels As List(Of JobRoleModel)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DBConnection As New DatabaseConnection

            ' Every model in the list is written inside this one transaction, which is committed
            ' only after the loop ends. Any early Return disposes it uncommitted, so
            ' Microsoft.Data.Sqlite rolls back rows already written in this call. The True
            ' argument asks for a deferred transaction, which takes its locks at the first read or
            ' write.
            Using tran As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model, with their
                ' parameters cleared each time. Only the table name is put into the text; all
                ' values go in as parameters.
                Dim SQLiteSelectCmd As New SqliteCommand($"Select [JobRole] from {TableName} where JobRole = @JobRole", DBConnection.Connection, tran)
                SQLiteSelectCmd.CommandType = CommandType.Text

                Dim SQLiteUpdateCmd As New SqliteCommand($"Update {TableName} Set [JobRole] = @JobRole,[JobRoleDsc] = @JobRoleDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [JobRole]= @JobRole", DBConnection.Connection, tran)
                SQLiteUpdateCmd.CommandType = CommandType.Text

                ' An insert always sets RecordDeleted to 0. The update statement never touches
                ' that column, so a row already marked deleted stays marked after an update.
                Dim SQLiteInsertCmd As New SqliteCommand($"Insert into {TableName}([JobRole],[JobRoleDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@JobRole,@JobRoleDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBConnection.Connection, tran)
                SQLiteInsertCmd.CommandType = CommandType.Text

                Try

                    ' An empty list writes nothing; the empty transaction is still committed and
                    ' the untouched reply is returned.
                    For Each m In JobRoleModels

                        Dim RecordExists As Boolean = False

                        SQLiteSelectCmd.Parameters.Clear()
                        ' The key is stored and matched as the Guid's text form, which the delete
                        ' and lookup methods also use.
                        SQLiteSelectCmd.Parameters.AddWithValue("@JobRole", m.JobRole.ToString())

                        Try
                            Using sdr As SqliteDataReader = Await SQLiteSelectCmd.ExecuteReaderAsync

                                ' The reader is only drained; any returned row means the key is
                                ' already present, so the model is updated rather than inserted.
                                While sdr.Read
                                    RecordExists = True
                                End While

                            End Using

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ' The failing command is written into the error so its SQL and values
                            ' can be seen.
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLiteSelectCmd)
                            Return Reply
                        End Try

                        If RecordExists = True Then

                            SQLiteUpdateCmd.Parameters.Clear()

                            Try
                                SQLiteUpdateCmd.Parameters.AddWithValue("@JobRole", m.JobRole.ToString())
                                SQLiteUpdateCmd.Parameters.AddWithValue("@JobRoleDsc", m.JobRoleDsc)
                                SQLiteUpdateCmd.Parameters.AddWithValue("@Archive", m.Archive)
                                ' When RecordInSync is True, the row is marked as matching the
                                ' master: ModifiedDateTime is cleared and LastSyncDateTime becomes
                                ' now. When it is False, ModifiedDateTime becomes now and the
                                ' model's own LastSyncDateTime is kept. Both are stored as
                                ' local-time text in the yyyy-MM-dd HH:mm:ss.fff form.
                                If RecordInSync = True Then
                                    SQLiteUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLiteUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    SQLiteUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SQLiteUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await SQLiteUpdateCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLiteUpdateCmd)
                                Return Reply
                            End Try


                        Else

                            Try
                                SQLiteInsertCmd.Parameters.Clear()
                                SQLiteInsertCmd.Parameters.AddWithValue("@JobRole", m.JobRole.ToString())
                                SQLiteInsertCmd.Parameters.AddWithValue("@JobRoleDsc", m.JobRoleDsc)
                                SQLiteInsertCmd.Parameters.AddWithValue("@Archive", m.Archive)
                                ' The same timestamp rule as the update branch, so a row gets the
                                ' same dates whether it was inserted or updated.
                                If RecordInSync = True Then
                                    SQLiteInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLiteInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    SQLiteInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SQLiteInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await SQLiteInsertCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLiteInsertCmd)
                                Return Reply
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches anything thrown outside the per-command handlers. A Nothing list is
                    ' one case, since For Each over Nothing throws a NullReferenceException. This
                    ' error reports the connection string rather than a command.
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = $"Connection String : {DBConnection.Connection.ConnectionString}"
                    Return Reply
                End Try

                ' Reached only when every model was written, so the list is stored all or nothing.
                tran.Commit()

            End Using

        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' Deletes the given JobRole
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="JobRole"></param>
    ''' <returns></returns>
    Public Async Function DeleteJobRoleToSyncAsync(RecordInSync As Boolean, JobRole As Guid) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DBConnection As New DatabaseConnection

            Using tran As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)

                ' When RecordInSync is True, the row is removed for good. Otherwise it is only
                ' flagged with RecordDeleted = 1, which keeps it in the table but hides it from
                ' JobRoleLookupAsync.
                If RecordInSync Then

                    Using cmd As New SqliteCommand("Delete from " + TableName + " where [JobRole] = @JobRole", DBConnection.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        ' A failure is recorded in the reply but not returned at once, so control
                        ' still reaches Commit. The caller learns of the failure from Success
                        ' being False.
                        Try
                            ' Guid.ToString gives the lowercase hyphenated text form that the sync
                            ' writes store, so the key matches.
                            cmd.Parameters.AddWithValue("@JobRole", JobRole.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else

                    Using cmd As New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [JobRole] = @JobRole", DBConnection.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@JobRole", JobRole.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                ' Commits whether or not the command failed. Deleting or flagging a key that is
                ' not present affects no rows and still succeeds.
                tran.Commit()

            End Using

        End Using

        Return Reply

    End Function


    ''' <summary>
    ''' Deletes the given JobRole
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="syncJobRoleGuids"></param>
    ''' <returns></returns>
    Public Async Function DeleteJobRoleListToSyncAsync(RecordInSync As Boolean, syncJobRoleGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated key list to put straight into the SQL text; for
        ' example, two Guids g1 and g2 give 'g1','g2'. An empty list leaves the string empty,
        ' which gives "In ()". SQLite accepts that, and it matches no rows.
        Dim JobRoleStr As String = ""
        For Each g As Guid In syncJobRoleGuids
            If JobRoleStr <> "" Then
                JobRoleStr &= ","
            End If
            JobRoleStr &= $"'{g.ToString}'"
        Next

        Using DBConnection As New DatabaseConnection

            Using tran As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)

                ' The same hard-delete versus RecordDeleted rule as DeleteJobRoleToSyncAsync,
                ' applied to every listed key in one statement.
                If RecordInSync Then

                    Using cmd As New SqliteCommand($"Delete from {TableName} where [JobRole] In ({JobRoleStr})", DBConnection.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else

                    Using cmd As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [JobRole] In ({JobRoleStr})", DBConnection.Connection, tran)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                ' As with the single delete, this commits even after a recorded failure; the
                ' reply's Success flag carries the outcome.
                tran.Commit()

            End Using

        End Using

        Return Reply

    End Function


#End Region

#Region "Lookups"

    ''' <summary>
    ''' Shared, so any reader opened over LookupSQL can map its rows. The stored key must parse as a
    ''' Guid. A NULL in JobRoleDsc or Archive makes CStr or CBool throw, and any nonzero Archive
    ''' value reads as True.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKJobRoleModel

        Return New LKJobRoleModel With {
        .JobRole = Guid.Parse(CStr(sdr("JobRole"))),
        .JobRoleDsc = CStr(sdr("JobRoleDsc")),
        .Archive = CBool(sdr("Archive"))
    }
    End Function

    ''' <summary>
    ''' Returns no where or order clause, because JobRoleLookupAsync appends both; adding either
    ''' here would break the SQL it builds.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " + TableName + ""

    End Function

    Public Async Function JobRoleLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKJobRoleModel))

        Dim Reply As New ServerLKModelListReplyContext(Of LKJobRoleModel)
        Dim ModelList As New List(Of LKJobRoleModel)

        Dim TableName As String = "tblJobRole"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim Sql As String = ""

        ' A sort order set on the base proxy wins; only an empty one falls back to ordering by
        ' description.
        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then
            sortorder = "order by " & TableName & ".JobRoleDsc"
        End If

        Sql = LookupSQL()

        ' Predicate is put into the SQL as raw text in parentheses and ANDed with the deleted
        ' filter. For example, "tblJobRole.Archive = 0" gives "Select * from tblJobRole where
        ' (tblJobRole.Archive = 0) and tblJobRole.RecordDeleted = 0 order by
        ' tblJobRole.JobRoleDsc". Column names in the predicate should be qualified with the same
        ' table name.
        If Predicate = "" Then
            Sql = Sql & " where " & TableName & ".RecordDeleted = 0 " & sortorder
        Else
            Sql = Sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortorder
        End If

        Using DBConnection As New DatabaseConnection
            ' Runs without a transaction, reading the table on a connection of its own.
            Using cmd As New SqliteCommand(Sql, DBConnection.Connection)
                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                        While sdr.Read
                            ModelList.Add(ReadLookup(sdr))
                        End While

                    End Using

                    ' No matching rows gives an empty list, not a failure.
                    Reply.ModelList = ModelList
                    Return Reply

                Catch ex As Exception
                    ' Any failure, including bad SQL from the predicate, comes back as a failed
                    ' reply whose error includes the command text.
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return Reply
                End Try
            End Using
        End Using

    End Function

    Public Async Function JobRoleLookupItemAsync(JobRole As Guid) As Task(Of ServerLKModelReplyContext(Of LKJobRoleModel))

        Dim Reply As New ServerLKModelReplyContext(Of LKJobRoleModel)

        Dim TableName As String = If(UseMasterDatabase, "tblJobRoleMaster", "tblJobRole")

        ' Builds a predicate that compares the table-qualified key with the Guid's quoted text,
        ' then reuses the list lookup, so the deleted filter and sort order apply here too.
        Dim lookupReply As ServerLKModelListReplyContext(Of LKJobRoleModel) = Await JobRoleLookupAsync(String.Format(TableName & ".JobRole = '{0}'", JobRole))

        If lookupReply.Success Then
            ' FirstOrDefault gives Nothing when no row matches, including when the only match has
            ' RecordDeleted set to 1, while Success stays True.
            Reply.Model = lookupReply.ModelList.FirstOrDefault
        Else
            Reply.SetError(lookupReply.ErrorContext, "")
        End If

        Return Reply

    End Function

#End Region

    ''' <summary>
    ''' Gets the JobRoleModel with the given JobRole
    ''' </summary>
    ''' <param name="JobRole"></param>
    ''' <returns></returns>
    ''' <remarks>Uses the ServerMode to pass the request to the API to check against the master database on the main server.</remarks>
    Public Async Function GetJobRoleModelAsync(JobRole As Guid) As Task(Of ServerModelReplyContext(Of JobRoleModel))

        ' A Guid in string formatting gives its hyphenated text, so the call sends "JobRole="
        ' followed by that text to the "JobRole" endpoint.
        Dim Parameters As String = String.Format("JobRole={0}", JobRole)
        Return Await GetModelAsync(Of JobRoleModel)("JobRole", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Updates the given JobRoleModel
    ''' </summary>
    ''' <param name="JobRoleModel"></param>
    ''' <returns></returns>
    Public Async Function UpdateJobRoleModelAsync(JobRoleModel As JobRoleModel) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext = Await UpdateModelAsync("JobRole", JobRoleModel).ConfigureAwait(False)

        If Reply.Success Then
            ' Change tracking is cleared only after a successful save, so after a failure the
            ' model still reports its changes and can be sent again.
            JobRoleModel.AcceptAllChanges()
        End If

        Return Reply

    End Function


    ''' <summary>
    ''' Updates the given list of JobRoleModel
    ''' </summary>
    ''' <param name="JobRoleModels"></param>
    ''' <returns>The reply of the update</returns>
    Public Async Function UpdateJobRoleModelListAsync(JobRoleModels As List(Of JobRoleModel)) As Task(Of ServerReplyContext)

        If JobRoleModels.Count > 0 Then

            ' Only models that were added, modified or deleted are sent. If none qualify, the API
            ' is still called, with an empty list.
            Dim updatelist As List(Of JobRoleModel) = (From m As JobRoleModel In JobRoleModels
                                                       Where m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim Reply As ServerReplyContext = Await UpdateModelListAsync("JobRole", updatelist).ConfigureAwait(False)

            If Reply.Success Then
                For Each m In updatelist
                    ' Only the models that were sent have their changes accepted; the unchanged
                    ' ones were never tracked as changed.
                    m.AcceptAllChanges()
                Next
            End If

            Return Reply

        Else
            ' An empty input list skips the API call and returns a new default reply.
            Return New ServerReplyContext
        End If

    End Function

#Region "Get/Update JobRoleModel To Sync"

    Public Async Function GetJobRoleToSyncAsync(LastSyncDateTime As DateTime, Offset As Int32, Take As Int32, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of JobRoleModel))

        ' Passes all paging and filter values through unchanged under the "JobRole" resource name,
        ' leaving the fetch to the base proxy.
        Return Await GetToSyncAsync(Of JobRoleModel)("JobRole", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateJobRoleToSyncAsync(RecordInSync As Boolean, JobRoleModel As JobRoleModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so it shares the same transaction,
        ' insert-or-update choice and timestamp rules as the list method.
        Dim Reply As ServerReplyContext = Await UpdateJobRoleListToSyncAsync(RecordInSync, New List(Of JobRoleModel) From {
            JobRoleModel
        })

        '* No need to accept all changes here as the model wont exist in the application on the client side.

        Return Reply

    End Function

#End Region


End Class
