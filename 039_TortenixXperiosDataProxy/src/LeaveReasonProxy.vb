' Keeps leave-reason records in a local SQLite table and exchanges them with a remote service
' through the inherited base-proxy calls. The local table is tblLeaveReason, or
' tblLeaveReasonMaster when UseMasterDatabase is set. ValidateLocalTable creates or rebuilds that
' table, and the lookups and sync writes depend on it. Each sync write opens its own connection
' and transaction, and stamps ModifiedDateTime and LastSyncDateTime according to RecordInSync.
' That stamping is how a row is marked as settled or as changed locally. Lookups return only rows
' whose RecordDeleted is 0, mapped through ReadLookup. The remote methods pass query strings or
' models to the base class and accept model changes only after a successful reply.
Imports Tortenix.Xperios.Models
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports Tortenix.Xperios.Core

''' <summary>
''' Proxy for leave reasons. UseMasterDatabase, UseUnauthorisedAPIService and APIKey are inherited
''' settings, and every method reads UseMasterDatabase again to pick the table name.
''' </summary>
Public Class LeaveReasonProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves all inherited settings at the base class defaults.
    ''' </summary>
    Public Sub New()
        'Leave blank to use the proxy
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, while the UseMaster-only
    ''' overload below defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, and relies on VB implicitly calling the parameterless base constructor.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject True means the table already matched the expected version. False means it was
    ''' just created or rebuilt, and is therefore empty. Success False carries the error of the step
    ''' that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}            'Assume the best, default to true
        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        'Begin by validating that we have the right structure and version for the table.

        Using DBC As New DatabaseConnection
            ' Expected schema version. When it differs from the stored version the table is
            ' dropped and recreated, so every existing local row in it is discarded.
            Dim Version As Integer = 1

            Dim currentversion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DBC.Connection)
            If currentversion.Success = False Then
                ' Converts the integer reply's failure into a Boolean reply whose value is False.
                Return currentversion.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DBC.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            'Now check to see if we have to drop the table (it exists but we need to update it)
            If currentversion.ReplyObject <> Version OrElse TableExists.ReplyObject = False Then
                ' Reached when the stored version differs or the table is absent. For example, a
                ' stored version of 1 with the table present skips this block and Reply stays
                ' True.
                Dim TableCreateSQL As List(Of String)

                'First drop the table if it exists
                If TableExists.ReplyObject = True Then
                    ' The drop runs only when the table exists, so a missing table goes straight
                    ' to the create statements.
                    Dim DropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBC.Connection)
                    If DropResult.Success = False Then
                        'Something went wrong.  Return
                        Reply.Success = False
                        Reply.ErrorContext = DropResult.ErrorContext
                        Return Reply
                    End If
                End If

                'Now fetch the creation SQL from the model
                TableCreateSQL = LeaveReasonModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' Statements run in list order on the plain connection, with no transaction. The
                ' first failure returns at once, and any statements already executed keep their
                ' effect.
                For Each SQL In TableCreateSQL
                    Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, DBC.Connection)
                    If CreateResult.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateResult.ErrorContext
                        Return Reply
                    End If
                Next

                ' Tells the caller that the table was freshly built rather than already current.
                Reply.ReplyObject = False
            End If
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Maps one row from LookupSQL's Select * into a lookup model. LeaveReason is stored as text
    ''' and parsed back to a Guid, so a non-GUID value throws. The other columns are assigned from
    ''' the raw reader values through implicit conversion. The method is shared so callers holding
    ''' only a reader can use it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLeaveReasonModel

        Return New LKLeaveReasonModel With {
            .LeaveReason = Guid.Parse(CStr(sdr("LeaveReason"))),
            .LeaveReasonDsc = sdr("LeaveReasonDsc"),
            .ApplyToTuition = sdr("ApplyToTuition"),
            .ApplyToGroupMemberships = sdr("ApplyToGroupMemberships"),
            .ApplyToHires = sdr("ApplyToHires"),
            .ApplyToEvents = sdr("ApplyToEvents"),
            .ApplyToAuditions = sdr("ApplyToAuditions"),
            .ApplyToExams = sdr("ApplyToExams"),
            .ApplyToStudies = sdr("ApplyToStudies"),
            .Archive = sdr("Archive")
        }

    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause, because LeaveReasonLookupAsync
    ''' appends both directly after it.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim SQL As String = "Select * from " & TableName & ""

        Return SQL

    End Function


    ''' <summary>
    ''' Upserts each model inside one transaction. Any failure returns before Commit, so a batch is
    ''' written completely or not at all. An empty list skips the loop, commits nothing and returns
    ''' the default reply. RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime
    ''' with the current time. False stamps ModifiedDateTime with the current time and keeps the
    ''' model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateLeaveReasonListToSyncAsync(RecordInSync As Boolean, LeaveReasonModels As List(Of LeaveReasonModel)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If


        'Declare Commands
        Dim rowExistsCmd As SqliteCommand
        Dim updateCmd As SqliteCommand
        Dim InsertCmd As SqliteCommand



        ' Each call opens its own connection, and the transaction lives only inside it.
        Using DBC As New DatabaseConnection
            '#1 Begin a transaction to wrap everything in
            Using Trans As SqliteTransaction = DBC.Connection.BeginTransaction(True)

                ' The outer catch covers command construction and anything the inner catches do
                ' not handle, and reports the connection string instead of a command dump.
                Try
                    '#2 Create a command to check to see if a row exists
                    rowExistsCmd = New SqliteCommand("Select [LeaveReason] from " & TableName & " where LeaveReason = @LeaveReason", DBC.Connection, Trans)
                    rowExistsCmd.CommandType = CommandType.Text

                    '#3 Create a command to create the update statement
                    updateCmd = New SqliteCommand("Update " & TableName & " Set [LeaveReason] = @LeaveReason,[LeaveReasonDsc] = @LeaveReasonDsc,[ApplyToTuition] = @ApplyToTuition,[ApplyToGroupMemberships] = @ApplyToGroupMemberships,[ApplyToHires] = @ApplyToHires,[ApplyToEvents] = @ApplyToEvents,[ApplyToAuditions] = @ApplyToAuditions,[ApplyToExams] = @ApplyToExams,[ApplyToStudies] = @ApplyToStudies,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LeaveReason]= @LeaveReason", DBC.Connection, Trans)
                    updateCmd.CommandType = CommandType.Text

                    '#4 Create a command to create the insert statement
                    InsertCmd = New SqliteCommand("Insert into " & TableName & "([LeaveReason],[LeaveReasonDsc],[ApplyToTuition],[ApplyToGroupMemberships],[ApplyToHires],[ApplyToEvents],[ApplyToAuditions],[ApplyToExams],[ApplyToStudies],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LeaveReason,@LeaveReasonDsc,@ApplyToTuition,@ApplyToGroupMemberships,@ApplyToHires,@ApplyToEvents,@ApplyToAuditions,@ApplyToExams,@ApplyToStudies,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, Trans)
                    InsertCmd.CommandType = CommandType.Text

                    '#5 now we really begin.  We know what we want to update, insert or delete
                    For Each Model In LeaveReasonModels

                        '#5.1 Before everything, does the row we've been asked to update actually exist locally?
                        Dim KeysExist As Boolean = False
                        ' The three commands are reused for every model, so their parameters are
                        ' cleared each time before the new values are bound.
                        rowExistsCmd.Parameters.Clear()
                        ' The Guid is bound as its string form. This matches the text that
                        ' ReadLookup parses and that the delete methods compare against.
                        rowExistsCmd.Parameters.AddWithValue("@LeaveReason", Model.LeaveReason.ToString)

                        Try

                            Using KeysExistReader As SqliteDataReader = Await rowExistsCmd.ExecuteReaderAsync

                                ' Draining the reader just records whether any row came back for
                                ' this key.
                                While KeysExistReader.Read
                                    KeysExist = True
                                End While

                            End Using

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(rowExistsCmd)
                            Return Reply
                        End Try

                        ' An existing key is updated in full, and a new key is inserted with
                        ' RecordDeleted set to 0.
                        If KeysExist = True Then

                            '#5.2.3 The row does exist,  the values that have a modified flag need to be updated
                            updateCmd.Parameters.Clear()

                            Try
                                '#5.2.4 Make all the parameters.  This is non-sparse updating
                                updateCmd.Parameters.AddWithValue("@LeaveReason", Model.LeaveReason.ToString)
                                updateCmd.Parameters.AddWithValue("@LeaveReasonDsc", Model.LeaveReasonDsc)
                                updateCmd.Parameters.AddWithValue("@ApplyToTuition", Model.ApplyToTuition)
                                updateCmd.Parameters.AddWithValue("@ApplyToGroupMemberships", Model.ApplyToGroupMemberships)
                                updateCmd.Parameters.AddWithValue("@ApplyToHires", Model.ApplyToHires)
                                updateCmd.Parameters.AddWithValue("@ApplyToEvents", Model.ApplyToEvents)
                                updateCmd.Parameters.AddWithValue("@ApplyToAuditions", Model.ApplyToAuditions)
                                updateCmd.Parameters.AddWithValue("@ApplyToExams", Model.ApplyToExams)
                                updateCmd.Parameters.AddWithValue("@ApplyToStudies", Model.ApplyToStudies)
                                updateCmd.Parameters.AddWithValue("@Archive", Model.Archive)



                                ' Both branches bind both timestamps, because the update statement
                                ' always writes every column.
                                If RecordInSync = True Then
                                    ''#5.2.2.3 Setting record in Sync This shouldn't actually change the value we've provided it. 
                                    ''We might decide that there a reason the server can't save the record exactly as the client has asked.
                                    ''So we'll get that response in the model that comes back (That's why this is BEFORE executeNonQuery)
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as text in yyyy-MM-dd HH:mm:ss.fff
                                    ' form, using local time rather than UTC. A null
                                    ' ModifiedDateTime together with a fresh LastSyncDateTime
                                    ' marks the row as settled.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    ''#5.2.2.3 Setting record Out of  Sync Note that we don't set the StandardFields modified date or last actually synced
                                    ''In this case for exmaple we might update the date modified 

                                    ''THIS one line is why this CANNOT be sparse updating.

                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Keeps the model's last sync point while ModifiedDateTime
                                    ' moves to now, so the row's modification time is later than
                                    ' its sync time.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If


                                ' The affected-row count is not checked, so this step succeeds
                                ' even if the row vanished after the existence check.
                                Await updateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return Reply
                            End Try

                        Else

                            Try
                                '#5.3.2 Inserts are really easy.  Shove in the value, even if they are null or blank
                                InsertCmd.Parameters.Clear()


                                ' Bound in the same order and text form as the update, so a row
                                ' inserted here is matched by later existence checks and deletes.
                                InsertCmd.Parameters.AddWithValue("@LeaveReason", Model.LeaveReason.ToString)
                                InsertCmd.Parameters.AddWithValue("@LeaveReasonDsc", Model.LeaveReasonDsc)
                                InsertCmd.Parameters.AddWithValue("@ApplyToTuition", Model.ApplyToTuition)
                                InsertCmd.Parameters.AddWithValue("@ApplyToGroupMemberships", Model.ApplyToGroupMemberships)
                                InsertCmd.Parameters.AddWithValue("@ApplyToHires", Model.ApplyToHires)
                                InsertCmd.Parameters.AddWithValue("@ApplyToEvents", Model.ApplyToEvents)
                                InsertCmd.Parameters.AddWithValue("@ApplyToAuditions", Model.ApplyToAuditions)
                                InsertCmd.Parameters.AddWithValue("@ApplyToExams", Model.ApplyToExams)
                                InsertCmd.Parameters.AddWithValue("@ApplyToStudies", Model.ApplyToStudies)
                                InsertCmd.Parameters.AddWithValue("@Archive", Model.Archive)


                                ' Same timestamp rule as the update branch: the in-sync flag
                                ' decides whether ModifiedDateTime is null or now.
                                If RecordInSync = True Then
                                    ''#5.3.2.3 Setting record in Sync (Usually only done for records recently downloaded from the server)
                                    ''In this situation the server is still the authority and we might expect to see different values for some items
                                    ''Mind you, I can't really see why a new record inserted wouldn't work and if there was a reason why we wouldn't insert
                                    ''What we asked then why would be ask for it...
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    ''#5.3.2.4 Setting record Out of Sync (here we need to mark the insert as needing to be sent
                                    ''The client is now the authority on this record. By setting the standard fields values as follows, we inform the sync service 
                                    ''that the record needs to be syncronised with the server.
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))

                                End If

                                ' A duplicate key raised by the table's constraints would surface
                                ' here and be caught below.
                                Await InsertCmd.ExecuteNonQueryAsync

                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                ' Like an existence-check or update failure, this returns
                                ' before Commit, so disposing the uncommitted transaction rolls
                                ' it back.
                                Return Reply
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
                    Return Reply
                End Try

                ' Reached only when every model was written, because every failure path above
                ' returns first.
                Trans.Commit()
            End Using
        End Using

        Return Reply

    End Function


    ''' <summary>
    ''' RecordInSync True physically deletes the row. False instead sets RecordDeleted to 1, so the
    ''' row stays but LeaveReasonLookupAsync no longer returns it. An unknown key affects no rows
    ''' and raises no error. A failing command only records the error in Reply, and execution still
    ''' reaches Commit.
    ''' </summary>
    Public Async Function DeleteLeaveReasonToSyncAsync(RecordInSync As Boolean, LeaveReason As Guid) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If


        Using DBC As New DatabaseConnection
            '#1 Begin our transaction
            Using Trans As SqliteTransaction = DBC.Connection.BeginTransaction(True)

                ' The branch decides between removing the row and flagging it as deleted.
                If RecordInSync = True Then
                    '#2 Create a command for delete
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [LeaveReason] = @LeaveReason", DBC.Connection, Trans)
                        DeleteCmd.CommandType = CommandType.Text

                        '#3 instantiate and set the key value of the parameter
                        Try
                            ' The string form of the Guid must match the stored text exactly for
                            ' the row to be found.
                            DeleteCmd.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString)


                            Await DeleteCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)

                        End Try
                    End Using

                Else
                    '#4 Setup the undelete command
                    Using UndeleteCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LeaveReason] = @LeaveReason", DBC.Connection, Trans)
                        UndeleteCmd.CommandType = CommandType.Text

                        Try
                            UndeleteCmd.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString)


                            ' Despite the command's name, this sets RecordDeleted to 1, the same
                            ' flag that lookups filter out.
                            Await UndeleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UndeleteCmd)
                        End Try
                    End Using

                End If

                '#6 finally we can commit the transaction
                Trans.Commit()
            End Using

        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' The same delete-or-flag rule as the single-key method, applied to a set of keys in one
    ''' statement. The key list is built as quoted text outside the connection and placed in an IN
    ''' clause.
    ''' </summary>
    Public Async Function DeleteLeaveReasonListToSyncAsync(RecordInSync As Boolean, SyncLeaveReasonGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If


        'And construct the varible element of the command outside the connection so that a reply can be returned if appropriate.
        Dim whereClause As String = ""
        ' Produces a comma-separated list of quoted keys, for example two Guids give
        ' 'first-guid','second-guid'. An empty list leaves the clause empty, and SQLite treats an
        ' empty IN list as matching no rows.
        For Each LeaveReason As Guid In SyncLeaveReasonGuids
            If whereClause <> "" Then
                whereClause &= ","
            End If
            ' Guid.ToString gives the hyphenated lowercase form, which must match the stored text.
            whereClause &= "'" & LeaveReason.ToString & "'"
        Next

        Using DBC As New DatabaseConnection
            '#1 Begin our transaction
            Using Trans As SqliteTransaction = DBC.Connection.BeginTransaction(True)

                ' One statement handles every key, so the keys are removed or flagged together.
                If RecordInSync = True Then
                    '#2 Create a command for delete
                    Using DeleteCmd As New SqliteCommand("Delete from " & TableName & " where [LeaveReason] In (" & whereClause & ")", DBC.Connection, Trans)
                        DeleteCmd.CommandType = CommandType.Text

                        Try

                            Await DeleteCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)

                        End Try
                    End Using

                Else
                    '#4 Setup the undelete command
                    Using UndeleteCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LeaveReason] In (" & whereClause & ")", DBC.Connection, Trans)
                        UndeleteCmd.CommandType = CommandType.Text

                        Try

                            Await UndeleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UndeleteCmd)
                        End Try
                    End Using

                End If

                ' Commits whatever ran, even when the catch above recorded a failure in Reply.
                Trans.Commit()
            End Using


        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' Reads the rows that are not flagged as deleted, optionally filtered by Predicate. Predicate
    ''' is raw SQL text, wrapped in parentheses so that an OR inside it cannot bypass the
    ''' RecordDeleted filter. With an empty predicate the final text is "Select * from
    ''' tblLeaveReason where tblLeaveReason.RecordDeleted = 0 order by
    ''' tblLeaveReason.LeaveReasonDsc".
    ''' </summary>
    Public Async Function LeaveReasonLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLeaveReasonModel))

        Dim Reply As New ServerLKModelListReplyContext(Of LKLeaveReasonModel)
        Dim LeaveReasons As New List(Of LKLeaveReasonModel)

        Dim TableName As String = "tblLeaveReason"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        ' The inherited sort order is appended verbatim, so it must already start with "order by".
        ' When it is empty the rows sort by description.
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".LeaveReasonDsc"
        End If

        sql = Me.LookupSQL


        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using DBC As New DatabaseConnection

            ' This is a plain read on its own connection, with no transaction.
            Using Cmd As New SqliteCommand(sql, DBC.Connection)

                Try
                    Cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                        While sdr.Read
                            LeaveReasons.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' No matching rows gives an empty list and a reply whose Success was never
                    ' touched.
                    Reply.ModelList = LeaveReasons
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                    Return Reply
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a table-qualified key predicate. A key that is missing or
    ''' flagged as deleted yields a successful reply whose Model is Nothing.
    ''' </summary>
    Public Async Function LeaveReasonLookupItemAsync(LeaveReason As Guid) As Task(Of ServerLKModelReplyContext(Of LKLeaveReasonModel))

        Dim Reply As New ServerLKModelReplyContext(Of LKLeaveReasonModel)

        ' Must name the same table that LookupSQL selects from, otherwise the qualified column in
        ' the predicate would not resolve.
        Dim TableName As String = If(Me.UseMasterDatabase = True, "tblLeaveReasonMaster", "tblLeaveReason")

        Dim ListReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await LeaveReasonLookupAsync(String.Format(TableName & ".LeaveReason = '{0}'", LeaveReason))

        If ListReply.Success = True Then
            Reply.Model = ListReply.ModelList.FirstOrDefault
        Else
            Reply.SetError(ListReply.ErrorContext, "")
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Booleans are formatted as True or False in the query string. Offset and Take page through
    ''' the server list, 10000 rows by default.
    ''' </summary>
    Public Async Function GetLeaveReasonModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LeaveReasonModel))

        Dim URLStr As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await Me.GetModelListAsync(Of LeaveReasonModel)("LeaveReason/GetLeaveReasonModelList", URLStr).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form for the query string.
    ''' </summary>
    Public Async Function GetLeaveReasonModelAsync(LeaveReason As Guid) As Task(Of ServerModelReplyContext(Of LeaveReasonModel))

        Dim URLStr As String = String.Format("LeaveReason={0}", LeaveReason)

        Return Await Me.GetModelAsync(Of LeaveReasonModel)("LeaveReason", URLStr).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply, so a failed model keeps its pending
    ''' changes.
    ''' </summary>
    Public Async Function UpdateLeaveReasonModelAsync(LeaveReasonModel As LeaveReasonModel) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext = Await Me.UpdateModelAsync("LeaveReason", LeaveReasonModel).ConfigureAwait(False)

        If Reply.Success = True Then
            LeaveReasonModel.AcceptAllChanges()
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those have their changes accepted
    ''' on success. An empty input returns a default reply without calling the service. A non-empty
    ''' input with no changed models still calls the service with an empty list.
    ''' </summary>
    Public Async Function UpdateLeaveReasonModelListAsync(LeaveReasonModels As List(Of LeaveReasonModel)) As Task(Of ServerReplyContext)

        If LeaveReasonModels.Count > 0 Then
            Dim UpdatedLeaveReasonModels As List(Of LeaveReasonModel) = LeaveReasonModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim Reply As ServerReplyContext = Await Me.UpdateModelListAsync("LeaveReason", UpdatedLeaveReasonModels).ConfigureAwait(False)

            If Reply.Success = True Then
                For Each LeaveReasonModel In UpdatedLeaveReasonModels
                    LeaveReasonModel.AcceptAllChanges()
                Next

            End If
            Return Reply
        Else
            Return New ServerReplyContext
        End If

    End Function


    ''' <summary>
    ''' Passes every argument straight to the base class's sync fetch for the LeaveReason route.
    ''' </summary>
    Public Async Function GetLeaveReasonToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LeaveReasonModel))


        Return Await Me.GetToSyncAsync(Of LeaveReasonModel)("LeaveReason", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#Region "Unhandled Sync"

    ''' <summary>
    ''' Wraps the single model in a list, so it gets the same transaction and timestamp rules as the
    ''' batch method.
    ''' </summary>
    Public Async Function UpdateLeaveReasonToSyncAsync(RecordInSync As Boolean, LeaveReasonModel As LeaveReasonModel) As Task(Of ServerReplyContext)
        Return Await UpdateLeaveReasonListToSyncAsync(RecordInSync, New List(Of LeaveReasonModel) From {LeaveReasonModel})
    End Function
#End Region


End Class
