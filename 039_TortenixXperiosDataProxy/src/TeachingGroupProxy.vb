' Keeps teaching-group data in step between a local SQLite table and a remote service. The local
' methods choose tblTeachingGroup or tblTeachingGroupMaster from UseMasterDatabase and rebuild
' that table when its stored version is not 2. The write methods upsert, delete or flag rows
' inside one transaction per call, and the lookup methods read non-deleted rows back as
' LKTeachingGroupModel objects. The remote methods build route names and query strings for the
' inherited Get/Update helpers, and they accept model changes only after a successful update.
' ValidateLocalTable creates the table that the other local methods write to and read from.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class TeachingGroupProxy : Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both flags at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets every connection flag plus the API key. The unauthorised service defaults to True here
    ''' but to False in the Boolean-only overload, so callers switching overloads change that
    ''' default.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets only the two flags and leaves APIKey as the base class set it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    'Validate the Local DB Table
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' Starts as True, meaning an existing table of the right version was found. It is set to
        ' False only after the table has been built from scratch, so callers can tell that the
        ' table is empty and needs a full load.
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblTeachingGroup"
        ' Every local method repeats this suffix rule, so the master and non-master copies are
        ' separate tables with the same layout.
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Using SearchConn As New DatabaseConnection
            ' The stored version is compared against this number. Raising it forces each client to
            ' drop and recreate the table on its next validation, losing its local rows.
            Dim CorrectTableVersion As Integer = 2
            Dim vReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, SearchConn.Connection)
            If vReply.Success = False Then
                ' Converts the failed version reply into a Boolean reply, carrying its error
                ' across with a False result.
                reply = vReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return reply
            Else
                Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, SearchConn.Connection)
                If TableExists.Success = False Then
                    ' Returns the existence reply itself, so a failure here reaches the caller as
                    ' that reply's error and ReplyObject.
                    Return TableExists
                Else
                    'Test to see if table needs to be droppped.
                    If vReply.ReplyObject <> CorrectTableVersion OrElse TableExists.ReplyObject = False Then

                        'Table structure has changed - Drop Table
                        If TableExists.ReplyObject = True Then
                            ' Drops before creating, because the create scripts build a fresh
                            ' table. For example, a stored version of 1 with the table present
                            ' leads to a drop, then a create, then a result of False.
                            Dim ExecReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", SearchConn.Connection)
                            If ExecReply.Success = False Then
                                reply.Success = False
                                reply.ErrorContext = ExecReply.ErrorContext
                                Return reply
                            End If
                        End If

                        'Create the Table
                        Dim SQLList As List(Of String) = TeachingGroupModel.GetCreateSQLite(UseMasterDatabase)

                        ' Runs the scripts in list order and stops at the first failure, so a
                        ' failed script can leave the table partly built. The next validation will
                        ' see that state again.
                        For Each sql As String In SQLList
                            Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, SearchConn.Connection)
                            If CreateReply.Success = False Then
                                reply.Success = False
                                reply.ErrorContext = CreateReply.ErrorContext
                                Return reply
                            End If
                        Next

                        'Set Empty DB - We have created it from scratch
                        reply.ReplyObject = False
                    End If
                End If
            End If
        End Using

        Return reply
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query to a lookup model. The key is stored as text, so Guid.Parse
    ''' turns it back into a Guid and throws if the text is not a valid Guid. The other two columns
    ''' are converted implicitly from the reader's object values.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKTeachingGroupModel

        Dim ReturnModel As New LKTeachingGroupModel

        ReturnModel.TeachingGroup = Guid.Parse(CStr(sdr("TeachingGroup")))
        ReturnModel.TeachingGroupDsc = sdr("TeachingGroupDsc")
        ReturnModel.Archive = sdr("Archive")

        Return ReturnModel
    End Function

    ''' <summary>
    ''' Returns only the select clause, with no filter or order. TeachingGroupLookupAsync appends
    ''' the RecordDeleted filter and the sort, so this string must stay free of a where clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Upserts a batch of models into the local table in a single transaction. The three commands
    ''' are built once and reused for every model, with only their parameters rebuilt each pass.
    ''' RecordInSync chooses which timestamp is stamped with the current time, as the branches below
    ''' show.
    ''' </summary>
    Public Async Function UpdateTeachingGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal TeachingGroupModels As List(Of TeachingGroupModel)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Using conn As New DatabaseConnection
            Using tSQL As SqliteTransaction = conn.Connection.BeginTransaction(True)

                Try

                    ' Looks up the key only to decide between update and insert. The key is always
                    ' bound as the Guid's default text form, and ReadLookup relies on that form
                    ' when it parses the key back.
                    Dim SelectSQL As New SqliteCommand("Select [TeachingGroup] from " & TableName & " where TeachingGroup = @TeachingGroup", conn.Connection, tSQL)
                    SelectSQL.CommandType = CommandType.Text

                    Dim ReadSQL As SqliteCommand
                    Dim ins As SqliteCommand

                    ' The Set list writes the key back with its own value, so the row's key never
                    ' changes. RecordDeleted is not touched, so a row that is already flagged as
                    ' deleted stays hidden from lookups after an update.
                    ReadSQL = New SqliteCommand("Update " & TableName & " Set [TeachingGroup] = @TeachingGroup,[TeachingGroupDsc] = @TeachingGroupDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeachingGroup]= @TeachingGroup", conn.Connection, tSQL)
                    ReadSQL.CommandType = CommandType.Text

                    ' New rows always start with RecordDeleted 0, so they are visible to
                    ' TeachingGroupLookupAsync straight away.
                    ins = New SqliteCommand("Insert into " & TableName & "([TeachingGroup],[TeachingGroupDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeachingGroup,@TeachingGroupDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, tSQL)
                    ins.CommandType = CommandType.Text

                    For Each Model As TeachingGroupModel In TeachingGroupModels

                        Dim RecordExists As Boolean = False

                        'Check to see if Record exists
                        SelectSQL.Parameters.Clear()
                        ' Parameters are cleared first because the same command object is reused
                        ' on every pass. Without the clear, the @TeachingGroup name would be added
                        ' a second time on the next model.
                        SelectSQL.Parameters.AddWithValue("@TeachingGroup", Model.TeachingGroup.ToString)

                        Try
                            Using sdr As SqliteDataReader = Await SelectSQL.ExecuteReaderAsync
                                ' Reads the whole result just to set the flag. Any returned row,
                                ' even a duplicate key, counts as existing and leads to an update.
                                Do While sdr.Read = True
                                    RecordExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectSQL)
                            Return reply
                        End Try

                        'Update
                        If RecordExists = True Then

                            ReadSQL.Parameters.Clear()
                            Try
                                ReadSQL.Parameters.AddWithValue("@TeachingGroup", Model.TeachingGroup.ToString)
                                ReadSQL.Parameters.AddWithValue("@TeachingGroupDsc", Model.TeachingGroupDsc)
                                ReadSQL.Parameters.AddWithValue("@Archive", Model.Archive)

                                If RecordInSync = True Then
                                    'DO NOT AMMEND THE modifieddatetime as the feedback to server will set these straight
                                    ReadSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, so the text sorts in the same order as
                                    ' the times. A sync at 14:05:07 and 250 ms ends in
                                    ' "14:05:07.250".
                                    ReadSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ReadSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' When the change is local, the model's last sync time is kept
                                    ' and only the modified time moves to now. The modified time
                                    ' is then later than the last sync, and that difference is
                                    ' what marks the row as changed.
                                    ReadSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                Await ReadSQL.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ReadSQL)
                                Return reply
                            End Try

                        Else
                            'Insert

                            Try
                                ins.Parameters.Clear()
                                ins.Parameters.AddWithValue("@TeachingGroup", Model.TeachingGroup.ToString)
                                ins.Parameters.AddWithValue("@TeachingGroupDsc", Model.TeachingGroupDsc)
                                ins.Parameters.AddWithValue("@Archive", Model.Archive)

                                If RecordInSync = True Then
                                    'DO NOT AMMEND THE modifieddatetime as the feedback to server will set these straight
                                    ins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ins.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ins.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' Uses the same timestamp rules as the update branch, so a row
                                    ' gets the same times whether it was inserted or updated.
                                    ins.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                Await ins.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ins)
                                Return reply
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ' Errors outside the per-command catches, such as building a command, are
                    ' reported with the connection string rather than with SQL text.
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return reply
                End Try

                ' The select, update and insert failures and the outer Catch Return before this
                ' line, and disposing the uncommitted transaction discards the whole batch.
                tSQL.Commit()

            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' Removes or flags one row in its own transaction. When RecordInSync is True the row is
    ''' physically deleted. Otherwise RecordDeleted is set to 1, which keeps the row but hides it
    ''' from the lookup methods because they filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteTeachingGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal TeachingGroup As Guid) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Using conn As New DatabaseConnection
            Using tSQL As SqliteTransaction = conn.Connection.BeginTransaction(True)

                'option to remove the record or mark as deleted
                If RecordInSync = True Then
                    Using SQL As New SqliteCommand("Delete from " & TableName & " where [TeachingGroup] = @TeachingGroup", conn.Connection, tSQL)
                        SQL.CommandType = CommandType.Text
                        Try
                            ' Binds the key in the same Guid text form the upsert writes, so the
                            ' where clause matches rows stored by this class.
                            SQL.Parameters.AddWithValue("@TeachingGroup", TeachingGroup.ToString)
                            Await SQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
                        End Try
                    End Using
                Else
                    ' Leaves every other column as it is, so the row's timestamps remain as they
                    ' were before the deletion was flagged.
                    Using SQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeachingGroup] = @TeachingGroup", conn.Connection, tSQL)
                        SQL.CommandType = CommandType.Text
                        Try
                            SQL.Parameters.AddWithValue("@TeachingGroup", TeachingGroup.ToString)
                            Await SQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
                        End Try
                    End Using
                End If

                ' Both branches reach this commit, and it ends the single-statement transaction.
                tSQL.Commit()

            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' Handles a list of keys with a single IN statement rather than one statement per key. The
    ''' deletion rules are the same as in DeleteTeachingGroupToSyncAsync.
    ''' </summary>
    Public Async Function DeleteTeachingGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTeachingGroupGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim InSQL As String = ""
        ' Builds a comma-separated list of quoted Guid strings, with a comma added before every
        ' item except the first. For two keys g1 and g2 the result is 'g1','g2', matching the text
        ' form the upsert stores.
        For Each TeachingGroup As Guid In syncTeachingGroupGuids
            If InSQL <> "" Then
                InSQL = InSQL & ","
            End If
            InSQL = InSQL & "'" & TeachingGroup.ToString & "'"
        Next

        Using conn As New DatabaseConnection
            Using tSQL As SqliteTransaction = conn.Connection.BeginTransaction(True)

                'option to remove the record or mark as deleted
                If RecordInSync = True Then
                    ' The key list is spliced into the SQL text, so this command has no parameters
                    ' to bind.
                    Using SQL As New SqliteCommand("Delete from " & TableName & " where [TeachingGroup] In (" & InSQL & ")", conn.Connection, tSQL)
                        SQL.CommandType = CommandType.Text
                        Try
                            Await SQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
                        End Try
                    End Using
                Else
                    Using SQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeachingGroup] In (" & InSQL & ")", conn.Connection, tSQL)
                        SQL.CommandType = CommandType.Text
                        Try
                            Await SQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQL)
                        End Try
                    End Using
                End If

                tSQL.Commit()

            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' Returns the non-deleted rows as lookup models, optionally narrowed by a caller-supplied SQL
    ''' condition. The condition is pasted into the where clause as raw SQL, so it must use column
    ''' names valid against this table, written as TableName.Column.
    ''' </summary>
    Public Async Function TeachingGroupLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeachingGroupModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKTeachingGroupModel)
        Dim models As New List(Of LKTeachingGroupModel)

        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQL As String = ""
        ' A sort order supplied by the base class wins. Only when it comes back blank does the
        ' list fall back to ordering by description.
        Dim Sort As String = GetLookupListSortOrder()
        If Sort = "" Then
            Sort = "order by " & TableName & ".TeachingGroupDsc"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & Sort
        Else
            ' Wrapping the predicate in parentheses keeps an OR inside it from escaping the
            ' deleted-row filter. For example, "a or b" becomes "where (a or b) and
            ' tblTeachingGroup.RecordDeleted = 0 order by tblTeachingGroup.TeachingGroupDsc".
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Sort
        End If

        Using DBConn As New DatabaseConnection
            Using sqlConn As New SqliteCommand(SQL, DBConn.Connection)

                Try
                    sqlConn.CommandType = CommandType.Text
                    ' This read runs outside any transaction, so it sees only work that the write
                    ' methods have already committed.
                    Using sdr As SqliteDataReader = Await sqlConn.ExecuteReaderAsync
                        Do While sdr.Read = True
                            ' ReadLookup consumes each row, which works because LookupSQL selects
                            ' every column, including the three it reads.
                            models.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    reply.ModelList = models
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlConn)
                    Return reply
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Fetches one lookup model by key, reusing the list lookup with a key predicate. Model is
    ''' Nothing when no row matches, including when the matching row is flagged as deleted.
    ''' </summary>
    Public Async Function TeachingGroupLookupItemAsync(ByVal TeachingGroup As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeachingGroupModel))

        Dim reply As New ServerLKModelReplyContext(Of LKTeachingGroupModel)
        Dim TableName As String = "tblTeachingGroup"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        ' String.Format writes the Guid in its default hyphenated lower-case form, the same form
        ' the write methods store. That is why this text comparison finds the row.
        Dim vReply As ServerLKModelListReplyContext(Of LKTeachingGroupModel) = Await TeachingGroupLookupAsync(String.Format(TableName & ".TeachingGroup = '{0}'", TeachingGroup))
        If vReply.Success = True Then
            reply.Model = vReply.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error into the single-model reply and leaves Model unset.
            reply.SetError(vReply.ErrorContext, "")
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Requests one page of full models from the service. With the defaults the query string is
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because the Boolean is formatted as True
    ''' or False.
    ''' </summary>
    Public Async Function GetTeachingGroupModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeachingGroupModel))

        Dim LastSyncQuery As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation resume on any thread. Callers that touch UI
        ' state must switch back to the UI thread themselves.
        Return Await GetModelListAsync(Of TeachingGroupModel)("TeachingGroup/GetTeachingGroupModelList", LastSyncQuery).ConfigureAwait(False)


    End Function

    Public Async Function GetTeachingGroupModelAsync(TeachingGroup As Guid) As Task(Of ServerModelReplyContext(Of TeachingGroupModel))

        'Get the Model
        Dim LastSyncQuery As String = String.Format("TeachingGroup={0}", TeachingGroup)
        ' Sends the key as TeachingGroup=<guid> to the "TeachingGroup" route.
        Return Await GetModelAsync(Of TeachingGroupModel)("TeachingGroup", LastSyncQuery).ConfigureAwait(False)


    End Function

    Public Async Function UpdateTeachingGroupModelAsync(ByVal TeachingGroupModel As TeachingGroupModel) As Task(Of ServerReplyContext)

        'Update T1 Reply Data - Must do if addrecord
        Dim vReply As ServerReplyContext = Await UpdateModelAsync(Of TeachingGroupModel)("TeachingGroup", TeachingGroupModel).ConfigureAwait(False)

        ' Accepting the changes only after success means a failed call leaves the model still
        ' reporting its pending changes.
        If vReply.Success = True Then
            'R11.95
            TeachingGroupModel.AcceptAllChanges()
        End If

        Return vReply

    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or flagged as deleted, then accepts changes
    ''' on exactly those models once the service call succeeds.
    ''' </summary>
    Public Async Function UpdateTeachingGroupModelListAsync(ByVal TeachingGroupModels As List(Of TeachingGroupModel)) As Task(Of ServerReplyContext)

        ' An empty input list skips the service call and returns a fresh reply. A non-empty list
        ' whose models are all unchanged still makes the call, with an empty update list.
        If TeachingGroupModels.Count > 0 Then

            'Update T1 Reply Data - Must be done if add/record
            Dim updList As List(Of TeachingGroupModel) = TeachingGroupModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim vReply As ServerReplyContext = Await UpdateModelListAsync(Of TeachingGroupModel)("TeachingGroup", updList).ConfigureAwait(False)

            If vReply.Success = True Then
                'R11.95
                For Each md As TeachingGroupModel In updList
                    md.AcceptAllChanges()
                Next
            End If

            Return vReply

        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Passes the paging, customer, owner and split-mode arguments straight to the inherited sync
    ''' fetch under the "TeachingGroup" route.
    ''' </summary>
    Public Async Function GetTeachingGroupToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeachingGroupModel))

        Return Await GetToSyncAsync(Of TeachingGroupModel)("TeachingGroup", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateTeachingGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal TeachingGroupModel As TeachingGroupModel) As Task(Of ServerReplyContext)

        ' Wraps the model in a one-item list, so a single upsert follows exactly the same
        ' existence check, timestamp rules and transaction as a batch.
        Return Await UpdateTeachingGroupListToSyncAsync(RecordInSync, New List(Of TeachingGroupModel) From {TeachingGroupModel})

    End Function

End Class
