' Keeps leave requests in a local SQLite table and passes them to and from a remote API service,
' all through members inherited from TortenixBaseProxy. UseMasterDatabase picks the table: each
' method adds "Master" to "tblLeaveRequest" on its own, so every method reads and writes the same
' table. ValidateLocalTable should run before any local query, because it drops and rebuilds the
' table when its stored version number differs. The sync methods upsert or delete rows inside a
' transaction, and the lookups read the same table while hiding rows whose RecordDeleted flag is
' set. The API methods build query strings and delegate the work to base-class helpers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class LeaveRequestProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Leaves all proxy settings as the base constructor sets them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, but the UseMaster-only overload
    ''' below defaults it to False, so callers that omit the flag get different service choices
    ''' depending on which overload they use.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any key must come from the base class or be assigned later.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Table Creation"

    ''' <summary>
    ''' Returns True when the local table already exists at the current version. Returns False when
    ''' the table had to be created or rebuilt, which also means any earlier local rows were lost.
    ''' Failures come back with Success = False and the error context from the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim replyObject = New ServerObjectReplyContext(Of Boolean)

        replyObject.ReplyObject = True

        Dim newTableName = "tblLeaveRequest"

        If Me.UseMasterDatabase Then
            newTableName += "Master"
        End If

        Using cn As New DatabaseConnection

            ' Raise this number whenever the schema from LeaveRequestModel.GetCreateSQLite
            ' changes. A raised number forces every existing local table to be dropped and
            ' recreated on its next validation.
            Dim newTableVersion = 1

            Dim vsn = LocalDatabase.GetLocalObjectVersionNo(newTableName, cn.Connection)

            ' The version lookup's error is copied into a Boolean reply carrying False, so the
            ' caller still gets the typed result.
            If Not vsn.Success Then
                replyObject = vsn.AsServerObjectReplyContext(Of Boolean)(False)
                Return replyObject
            End If

            Dim tblExists = LocalDatabase.TableExists(newTableName, cn.Connection)

            If Not tblExists.Success Then
                Return tblExists
            End If

            ' Rebuilds when the stored version differs or the table is missing. For example, a
            ' stored version of 0 with the table present drops the table and creates it again,
            ' while version 1 with no table just creates it.
            If vsn.ReplyObject <> newTableVersion OrElse tblExists.ReplyObject = False Then

                Dim dropReply As ServerReplyContext

                ' Drops only a table that exists, so the first run on an empty database goes
                ' straight to the create commands.
                If tblExists.ReplyObject Then
                    dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & newTableName & "", cn.Connection)

                    If Not dropReply.Success Then
                        replyObject.Success = False
                        replyObject.ErrorContext = dropReply.ErrorContext
                        Return replyObject
                    End If
                End If

                ' The model may return several statements, such as the table plus indexes. They
                ' run in order and stop at the first failure, which can leave the schema partly
                ' created.
                Dim createSQLCommands = LeaveRequestModel.GetCreateSQLite(UseMasterDatabase)

                For Each cmd In createSQLCommands

                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cmd, cn.Connection)
                    If Not createReply.Success Then
                        replyObject.Success = False
                        replyObject.ErrorContext = createReply.ErrorContext
                        Return replyObject
                    End If

                Next

                ' Signals to the caller that the table is new and empty.
                replyObject.ReplyObject = False

            End If

        End Using

        Return replyObject

    End Function

#End Region

#Region "Local Database Querying"


    ''' <summary>
    ''' Maps one row from the query in LookupSQL into a lookup model. Key columns are stored as GUID
    ''' text and parsed back here, so a malformed value throws inside the caller's read loop. The
    ''' response columns go through ReadSQLiteNullable with the "DateTime" type name so that
    ''' database nulls become empty values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLeaveRequestModel
        Return New LKLeaveRequestModel() With {
            .LeaveRequest = Guid.Parse(sdr("LeaveRequest")),
            .NonWorkingTime = Guid.Parse(sdr("NonWorkingTime")),
            .RequestDate = CType(sdr("RequestDate"), Date),
            .Approved = CType(sdr("Approved"), Boolean),
            .ResponseDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ResponseDate"), "DateTime"),
            .ResponseBy = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ResponseBy"), "DateTime")
        }
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. Callers append their own where and order-by text, so this
    ''' string must end without a clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName = "tblLeaveRequest"

        If Me.UseMasterDatabase Then
            tableName += "Master"
        End If

        Return "Select * from " & tableName & ""
    End Function

#End Region

#Region "Sync Update and Delete"


    ''' <summary>
    ''' Wraps a single model in a one-item list so that single and batch saves share one transaction
    ''' path.
    ''' </summary>
    Public Async Function UpdateLeaveRequestToSyncAsync(RecordInSync As Boolean, LeaveRequestModel As LeaveRequestModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateLeaveRequestListToSyncAsync(RecordInSync, New List(Of LeaveRequestModel) From {LeaveRequestModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: an existing key is updated and a new key is
    ''' inserted with RecordDeleted = 0. Everything runs in one transaction. An early return on any
    ''' failure skips Commit, and disposing the uncommitted transaction rolls back the rows already
    ''' written in this batch.
    ''' </summary>
    Public Async Function UpdateLeaveRequestListToSyncAsync(RecordInSync As Boolean, LeaveRequestModels As List(Of LeaveRequestModel)) As Task(Of ServerReplyContext)
        Dim replyObject = New ServerReplyContext

        Dim tableOrViewName = "tblLeaveRequest"

        If Me.UseMasterDatabase Then
            tableOrViewName += "Master"
        End If

        Using cn As New DatabaseConnection

            Using dbt = cn.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. Each iteration
                ' clears their parameters before adding new ones, because a leftover parameter
                ' from the previous model would be reused or duplicated.
                Dim selectCmd As New SqliteCommand("Select [LeaveRequest] from " & tableOrViewName & " where LeaveRequest = @LeaveRequest", cn.Connection, dbt)
                selectCmd.CommandType = CommandType.Text
                Dim updateCmd = New SqliteCommand("Update " & tableOrViewName & " Set [LeaveRequest] = @LeaveRequest,[NonWorkingTime] = @NonWorkingTime,[RequestDate] = @RequestDate,[Approved] = @Approved,[ResponseDate] = @ResponseDate,[ResponseBy] = @ResponseBy,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LeaveRequest]= @LeaveRequest", cn.Connection, dbt)
                updateCmd.CommandType = CommandType.Text
                Dim insertCmd As New SqliteCommand("Insert into " & tableOrViewName & "([LeaveRequest],[NonWorkingTime],[RequestDate],[Approved],[ResponseDate],[ResponseBy],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LeaveRequest,@NonWorkingTime,@RequestDate,@Approved,@ResponseDate,@ResponseBy,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, dbt)
                insertCmd.CommandType = CommandType.Text
                Try
                    For Each model In LeaveRequestModels
                        Dim added = False
                        selectCmd.Parameters.Clear()
                        selectCmd.Parameters.AddWithValue("@LeaveRequest", model.LeaveRequest.ToString)
                        Try
                            ' Only tests whether any row comes back. The loop body ignores the
                            ' values, and the reader must be disposed before the update or insert
                            ' runs on the same connection.
                            Using sdr = Await selectCmd.ExecuteReaderAsync
                                While sdr.Read
                                    added = True
                                End While
                            End Using
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                            Return replyObject
                        End Try

                        If added Then
                            updateCmd.Parameters.Clear()
                            Try
                                updateCmd.Parameters.AddWithValue("@LeaveRequest", model.LeaveRequest.ToString)
                                updateCmd.Parameters.AddWithValue("@NonWorkingTime", model.NonWorkingTime.ToString)
                                ' RequestDate is converted to local time and stored as text with
                                ' millisecond precision. DateTime.Now, used for the sync columns,
                                ' is also local, so all stored times share one clock and one text
                                ' format.
                                updateCmd.Parameters.AddWithValue("@RequestDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.RequestDate.ToLocalTime))
                                updateCmd.Parameters.AddWithValue("@Approved", model.Approved)
                                updateCmd.Parameters.AddWithValue("@ResponseDate", CoreFunctions.SetSQLiteNullable(model.ResponseDate, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@ResponseBy", CoreFunctions.SetSQLiteNullable(model.ResponseBy, "DateTime"))
                                ' RecordInSync marks a row that already matches the server: no
                                ' local modification and a fresh sync time. Otherwise the row is
                                ' stamped as modified now and keeps the model's last sync time, so
                                ' later sync logic can tell it still needs sending.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await updateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyObject.Success = False
                                replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return replyObject
                            End Try
                        Else
                            Try
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@LeaveRequest", model.LeaveRequest.ToString)
                                insertCmd.Parameters.AddWithValue("@NonWorkingTime", model.NonWorkingTime.ToString)
                                insertCmd.Parameters.AddWithValue("@RequestDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.RequestDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@Approved", model.Approved)
                                insertCmd.Parameters.AddWithValue("@ResponseDate", CoreFunctions.SetSQLiteNullable(model.ResponseDate, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@ResponseBy", CoreFunctions.SetSQLiteNullable(model.ResponseBy, "DateTime"))
                                ' Uses the same sync stamping as the update branch, so a row gets
                                ' the same timestamps whether it was inserted or updated.
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await insertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyObject.Success = False
                                replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                Return replyObject
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    replyObject.Success = False
                    replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyObject.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return replyObject
                End Try

                dbt.Commit()

            End Using

        End Using

        Return replyObject
    End Function

    ''' <summary>
    ''' When the record is in sync, the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so the lookups stop returning it while the row stays in the table until
    ''' the deletion is synced.
    ''' </summary>
    Public Async Function DeleteLeaveRequestToSyncAsync(RecordInSync As Boolean, LeaveRequest As Guid) As Task(Of ServerReplyContext)
        Dim replyObject = New ServerReplyContext()

        Dim tableOrViewName = "tblLeaveRequest"

        If Me.UseMasterDatabase Then
            tableOrViewName += "Master"
        End If

        Using cn As New DatabaseConnection

            Using dbt = cn.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using deleteCmd = New SqliteCommand("Delete from " & tableOrViewName & " where [LeaveRequest] = @LeaveRequest", cn.Connection, dbt)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@LeaveRequest", LeaveRequest.ToString)
                            ' Deleting a key that has no row affects nothing and raises no error.
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    Using deleteCmd = New SqliteCommand("Update " & tableOrViewName & " Set RecordDeleted = 1 where [LeaveRequest] = @LeaveRequest", cn.Connection, dbt)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@LeaveRequest", LeaveRequest.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using

                End If

                dbt.Commit()

            End Using
        End Using

        Return replyObject
    End Function

    ''' <summary>
    ''' Applies the same physical-or-flagged delete as the single-key method, but to every key in
    ''' one statement.
    ''' </summary>
    Public Async Function DeleteLeaveRequestListToSyncAsync(RecordInSync As Boolean, syncLeaveRequestGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim replyObject = New ServerReplyContext()

        Dim tableOrViewName = "tblLeaveRequest"

        If Me.UseMasterDatabase Then
            tableOrViewName += "Master"
        End If

        ' Builds a quoted, comma-separated list for the In clause. For example, two keys give
        ' 'key1','key2', and the comma goes before every key except the first. The values come
        ' from Guid.ToString, so they contain only hex digits and hyphens.
        Dim guidinlist As String = ""
        For Each leaveRequestGuid As Guid In syncLeaveRequestGuids
            If guidinlist <> "" Then guidinlist += ","
            guidinlist += "'" & leaveRequestGuid.ToString() & "'"
        Next

        Using cn As New DatabaseConnection

            Using dbt = cn.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using deleteCmd = New SqliteCommand("Delete from " & tableOrViewName & " where [LeaveRequest] In (" & guidinlist & ")", cn.Connection, dbt)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    Using deleteCmd = New SqliteCommand("Update " & tableOrViewName & " Set RecordDeleted = 1 where [LeaveRequest] In (" & guidinlist & ")", cn.Connection, dbt)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using

                End If

                dbt.Commit()

            End Using
        End Using

        Return replyObject
    End Function

#End Region

#Region "API Get Methods"


#Region "Lookups"

    ''' <summary>
    ''' Reads lookup models from the local table, skipping flagged-deleted rows. The optional
    ''' predicate is raw SQL that is spliced into the where clause. A read failure returns Success =
    ''' False and leaves ModelList unset.
    ''' </summary>
    Public Async Function LeaveRequestLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLeaveRequestModel))
        Dim replyObject = New ServerLKModelListReplyContext(Of LKLeaveRequestModel)
        Dim models = New List(Of LKLeaveRequestModel)

        Dim tbl = "tblLeaveRequest"
        If UseMasterDatabase Then
            tbl += "Master"
        End If

        Dim sql As String = ""

        ' A non-empty result from GetLookupListSortOrder replaces the default NonWorkingTime
        ' ordering and must itself include the "order by" keywords.
        Dim lookupSortOrder As String = GetLookupListSortOrder()

        If lookupSortOrder = "" Then lookupSortOrder = "order by " & tbl & ".NonWorkingTime"

        sql = LookupSQL()
        If Predicate = "" Then
            sql = sql & " where " & tbl & ".RecordDeleted = 0 " & lookupSortOrder
        Else
            ' The predicate is parenthesised so that an OR inside it cannot bypass the deleted-row
            ' filter. For example, "A or B" becomes "where (A or B) and tbl.RecordDeleted = 0".
            sql = sql & " where (" & Predicate & ") and " & tbl & ".RecordDeleted = 0 " & lookupSortOrder
        End If

        Using cn As New DatabaseConnection

            Using cmd As New SqliteCommand(sql, cn.Connection)

                Try
                    cmd.CommandType = CommandType.Text

                    Using dr = Await cmd.ExecuteReaderAsync
                        While dr.Read
                            models.Add(ReadLookup(dr))
                        End While
                    End Using

                    replyObject.ModelList = models

                Catch ex As Exception
                    replyObject.Success = False
                    replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return replyObject
    End Function

    ''' <summary>
    ''' Fetches one lookup by key. Model is Nothing when no undeleted row matches, and a failed
    ''' query copies the list reply's error onto this reply instead.
    ''' </summary>
    Public Async Function LeaveRequestLookupItemAsync(ByVal LeaveRequest As Guid) As Task(Of ServerLKModelReplyContext(Of LKLeaveRequestModel))
        Dim replyObject As New ServerLKModelReplyContext(Of LKLeaveRequestModel)
        Dim tbl = "tblLeaveRequest"
        If UseMasterDatabase Then
            tbl += "Master"
        End If

        ' The predicate is qualified with the table name to match the qualified RecordDeleted
        ' filter that LeaveRequestLookupAsync adds. The key is quoted because it is stored as
        ' text.
        Dim predicate As String = String.Format(tbl & ".LeaveRequest = '{0}'", LeaveRequest)

        Dim replylist = Await LeaveRequestLookupAsync(predicate)

        If replylist.Success = True Then
            replyObject.Model = replylist.ModelList.FirstOrDefault
        Else
            replyObject.SetError(replylist.ErrorContext, "")
        End If

        Return replyObject
    End Function

    ''' <summary>
    ''' Returns every undeleted local lookup for one non-working-time key, in the same order the
    ''' general lookup uses.
    ''' </summary>
    Public Async Function LeaveRequestLookupByNonWorkingTimeAsync(NonWorkingTime As Guid) As Task(Of ServerLKModelListReplyContext(Of LKLeaveRequestModel))
        Dim tbl = "tblLeaveRequest"
        If UseMasterDatabase Then
            tbl += "Master"
        End If
        Dim predicate As String = String.Format("{0}.NonWorkingTime = '{1}'", tbl, NonWorkingTime)
        Dim replyObject = Await LeaveRequestLookupAsync(predicate)

        Return replyObject
    End Function

#End Region

    ''' <summary>
    ''' Query arguments are formatted straight into the string, so the defaults produce
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000". Offset and Take page through the
    ''' server's list.
    ''' </summary>
    Public Async Function GetLeaveRequestModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LeaveRequestModel))

        Dim argList = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of LeaveRequestModel)("LeaveRequest/GetLeaveRequestModelList", argList).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Here the base helper gets the bare "LeaveRequest" route, whereas the list calls pass a route
    ''' that includes the action name.
    ''' </summary>
    Public Async Function GetLeaveRequestModelAsync(LeaveRequest As System.Guid) As Task(Of ServerModelReplyContext(Of LeaveRequestModel))

        Dim argList = String.Format("LeaveRequest={0}", LeaveRequest)
        Dim model As ServerModelReplyContext(Of LeaveRequestModel) = Await GetModelAsync(Of LeaveRequestModel)("LeaveRequest", argList).ConfigureAwait(False)

        Return model

    End Function

    Public Async Function GetLeaveRequestModelListByNonWorkingTimeAsync(NonWorkingTime As System.Guid) As Task(Of ServerModelListReplyContext(Of LeaveRequestModel))

        Dim argList = String.Format("NonWorkingTime={0}", NonWorkingTime)
        Return Await GetModelListAsync(Of LeaveRequestModel)("LeaveRequest/GetLeaveRequestModelListByNonWorkingTime", argList).ConfigureAwait(False)

    End Function


#End Region

#Region "API Update Methods"

    ''' <summary>
    ''' Marks the model's changes accepted only after the server reports success. A failed save
    ''' therefore leaves the model flagged as changed.
    ''' </summary>
    Public Async Function UpdateLeaveRequestModelAsync(LeaveRequestModel As LeaveRequestModel) As Task(Of ServerReplyContext)

        Dim replyObject As ServerReplyContext = Await UpdateModelAsync(Of LeaveRequestModel)("LeaveRequest", LeaveRequestModel).ConfigureAwait(False)
        If replyObject.Success Then LeaveRequestModel.AcceptAllChanges()

        Return replyObject

    End Function

    ''' <summary>
    ''' An empty input list returns a default reply without calling the service. A non-empty list
    ''' with no changed models still calls it, with an empty list.
    ''' </summary>
    Public Async Function UpdateLeaveRequestModelListAsync(LeaveRequestModels As List(Of LeaveRequestModel)) As Task(Of ServerReplyContext)

        If LeaveRequestModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, and only those are accepted
            ' afterwards. Unchanged models keep their state.
            Dim modifiedModels = LeaveRequestModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim replyObject As ServerReplyContext = Await UpdateModelListAsync(Of LeaveRequestModel)("LeaveRequest", modifiedModels).ConfigureAwait(False)
            If replyObject.Success Then
                For Each m In modifiedModels
                    m.AcceptAllChanges()
                Next

            End If

            Return replyObject
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "API Sync Methods"


    ''' <summary>
    ''' Passes the sync window, paging and ownership filters straight to the base GetToSyncAsync
    ''' under the "LeaveRequest" route. Rows fetched here are typically written locally with
    ''' UpdateLeaveRequestListToSyncAsync.
    ''' </summary>
    Public Async Function GetLeaveRequestToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LeaveRequestModel))
        Return Await GetToSyncAsync(Of LeaveRequestModel)("LeaveRequest", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class
