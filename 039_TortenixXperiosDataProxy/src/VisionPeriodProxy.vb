' Keeps a local SQLite table of vision period records in step with a remote service, and forwards
' list, item, update and sync calls to that service through the base proxy. UseMasterDatabase, set
' by the constructors, picks the table on every call: tblVisionPeriod, or tblVisionPeriodMaster
' when it is True. ValidateLocalTable creates or rebuilds that table, the ToSync methods write
' rows into it inside a transaction, and the lookup methods read rows back as lookup models. Rows
' carry ModifiedDateTime, LastSyncDateTime and a RecordDeleted flag that lookups filter on.
' Database errors caught here are returned in reply contexts with the failing SQL attached.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
Imports System.Net.Http
Imports SqliteClient = Microsoft.Data.Sqlite

Public Class VisionPeriodProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both mode flags at whatever the base proxy sets by default.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike the Boolean-only constructor below, this one defaults UseUnauthorisedAPIService to
    ''' True when the caller omits it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, and UseUnauthorisedAPIService defaults to False here, not True as in the
    ''' APIKey constructor.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database"

    ''' <summary>
    ''' ReplyObject is True when the table already exists at the current object version, and False
    ''' when it had to be created or rebuilt, so a False tells the caller the table is now empty.
    ''' Success is False when any version check, existence check, drop or create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using cn As New DatabaseConnection
            ' Object version the table layout must have; raising this number forces every existing
            ' local table to be dropped and recreated on the next call.
            Dim CurrentObjectVersionNo = 1
            Dim VersionNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, cn.Connection)
            If VersionNoReply.Success = False Then
                reply = VersionNoReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return reply
            End If

            Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, cn.Connection)
            If TableExistsReply.Success = False Then
                ' Returned as is, so the caller gets the existence check's own error context.
                Return TableExistsReply
            End If
            ' Example: stored version 0 on an existing table gives 0 <> 1, so the table is dropped
            ' and rebuilt; a missing table is rebuilt whatever version is stored.
            If VersionNoReply.ReplyObject <> CurrentObjectVersionNo OrElse TableExistsReply.ReplyObject = False Then
                If TableExistsReply.ReplyObject = True Then
                    ' Any rows in the old table are lost here; callers must resync after a False
                    ' reply.
                    Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", cn.Connection)
                    If DropReply.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = DropReply.ErrorContext
                        Return reply
                    End If
                End If
                'Table does not exist, so do create table
                Dim SQLs As List(Of String) = VisionPeriodModel.GetCreateSQLite(UseMasterDatabase)
                ' Statements run in list order without a transaction, so a failure partway leaves
                ' the earlier statements applied.
                For Each sql In SQLs
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, cn.Connection)
                    If CreateReply.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = CreateReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Maps one reader row by column name; VisionPeriod is stored as GUID text and Guid.Parse
    ''' throws if it is not a valid GUID, so callers should wrap this in their own error handling.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteClient.SqliteDataReader) As LKVisionPeriodModel
        Return New LKVisionPeriodModel With
        {.VisionPeriod = Guid.Parse(sdr.Item("VisionPeriod")),
         .VisionPeriodDsc = sdr.Item("VisionPeriodDsc"),
         .FromDate = sdr.Item("FromDate"),
         .ToDate = sdr.Item("ToDate"),
         .Focus = sdr.Item("Focus"),
         .Archive = sdr.Item("Archive")
        }
    End Function

    ''' <summary>
    ''' Returns only the SELECT with no WHERE or ORDER BY; VisionPeriodLookupAsync appends the
    ''' RecordDeleted filter, any predicate and the sort.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Upserts each model by GUID in one deferred SQLite transaction: a SELECT decides whether the
    ''' row exists, then the UPDATE or INSERT command runs. The three commands are built once and
    ''' their parameters are cleared and re-added for each record. Any error returns before Commit,
    ''' so the whole batch is left unwritten. An empty list commits an empty transaction and returns
    ''' the untouched reply.
    ''' </summary>
    Public Async Function UpdateVisionPeriodListToSyncAsync(ByVal RecordInSync As Boolean, VisionPeriodModels As List(Of VisionPeriodModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using cn As New DatabaseConnection
            ' True asks Microsoft.Data.Sqlite for a deferred transaction, which takes the database
            ' lock only at the first read or write.
            Using t = cn.Connection.BeginTransaction(True)
                Dim SelectCommand As New SqliteClient.SqliteCommand("Select [VisionPeriod] from " & TableName & " where VisionPeriod = @VisionPeriod", cn.Connection, t)
                SelectCommand.CommandType = CommandType.Text
                Dim UpdateCommand As New SqliteClient.SqliteCommand("Update " & TableName & " Set [VisionPeriod] = @VisionPeriod,[VisionPeriodDsc] = @VisionPeriodDsc,[FromDate] = @FromDate,[ToDate] = @ToDate,[Focus] = @Focus,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionPeriod]= @VisionPeriod", cn.Connection, t)
                UpdateCommand.CommandType = CommandType.Text
                Dim insertCommand As New SqliteClient.SqliteCommand("Insert into " & TableName & "([VisionPeriod],[VisionPeriodDsc],[FromDate],[ToDate],[Focus],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionPeriod,@VisionPeriodDsc,@FromDate,@ToDate,@Focus,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, t)
                insertCommand.CommandType = CommandType.Text
                Try
                    For Each record In VisionPeriodModels
                        Dim UpdateRequired As Boolean = False
                        SelectCommand.Parameters.Clear()
                        ' GUIDs are matched as their default ToString text, the same form the
                        ' insert writes and the delete methods compare against, so all writers
                        ' must keep that format.
                        SelectCommand.Parameters.AddWithValue("@VisionPeriod", record.VisionPeriod.ToString)
                        Try
                            Using sdr = Await SelectCommand.ExecuteReaderAsync
                                ' Any returned row switches this record to the update path; zero
                                ' rows sends it to insert.
                                While sdr.Read = True
                                    UpdateRequired = True
                                End While
                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                            Return reply
                        End Try
                        If UpdateRequired = True Then
                            'Update the record
                            UpdateCommand.Parameters.Clear()
                            Try
                                UpdateCommand.Parameters.AddWithValue("@VisionPeriod", record.VisionPeriod.ToString)
                                UpdateCommand.Parameters.AddWithValue("@VisionPeriodDsc", record.VisionPeriodDsc)
                                ' Dates are converted to local time and stored as sortable text; a
                                ' value of 23:30 UTC in a UTC+2 zone is written as 01:30 of the
                                ' next day. A DateTime of unspecified kind is treated as UTC by
                                ' ToLocalTime.
                                UpdateCommand.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.FromDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.ToDate.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@Focus", record.Focus)
                                UpdateCommand.Parameters.AddWithValue("@Archive", record.Archive)
                                ' RecordInSync True clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with now; False stamps ModifiedDateTime with
                                ' now and keeps the record's own LastSyncDateTime.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.LastSyncDateTime))
                                End If
                                Await UpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return reply
                            End Try
                        Else
                            'Do the insert
                            Try
                                ' The insert always writes RecordDeleted as 0, so a newly inserted
                                ' row is visible to lookups.
                                insertCommand.Parameters.Clear()
                                insertCommand.Parameters.AddWithValue("@VisionPeriod", record.VisionPeriod.ToString)
                                insertCommand.Parameters.AddWithValue("@VisionPeriodDsc", record.VisionPeriodDsc)
                                insertCommand.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.FromDate.ToLocalTime))
                                insertCommand.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.ToDate.ToLocalTime))
                                insertCommand.Parameters.AddWithValue("@Focus", record.Focus)
                                insertCommand.Parameters.AddWithValue("@Archive", record.Archive)
                                ' Same stamping rule as the update path, so a row ends up with the
                                ' same sync columns whether it was inserted or updated.
                                If RecordInSync Then
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", record.LastSyncDateTime))
                                End If
                                Await insertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers and reports the connection
                    ' string instead of a command.
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return reply
                End Try
                ' Reached only when every record succeeded; each earlier Return disposes the
                ' transaction uncommitted.
                t.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1 so the
    ''' lookups hide it while the row remains. A GUID with no matching row affects nothing and
    ''' raises no error.
    ''' </summary>
    Public Async Function DeleteVisionPeriodToSyncAsync(ByVal RecordInSync As Boolean, VisionPeriod As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using cn As New DatabaseConnection
            Using t = cn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using Delete As New SqliteClient.SqliteCommand("Delete from " & TableName & " where [VisionPeriod] = @VisionPeriod", cn.Connection, t)
                        With Delete
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@VisionPeriod", VisionPeriod.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Delete)
                            End Try
                        End With
                    End Using
                Else
                    Using setToDeleted As New SqliteClient.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionPeriod] = @VisionPeriod", cn.Connection, t)
                        With setToDeleted
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@VisionPeriod", VisionPeriod.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(setToDeleted)
                            End Try
                        End With
                    End Using
                End If
                ' Runs after the Try blocks as well, so on a caught failure the reply carries the
                ' error and the transaction is still committed.
                t.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Same hard-delete or soft-delete choice as DeleteVisionPeriodToSyncAsync, applied to every
    ''' GUID in the list with one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteVisionPeriodListToSyncAsync(ByVal RecordInSync As Boolean, syncVisionPeriodGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Builds a quoted, comma-separated IN list; for two GUIDs a and b it becomes 'a','b'.
        ' Guid.ToString yields only hex digits and hyphens, so no value can close the quotes.
        Dim VisionPeriodGuidString As String = ""
        For Each VisionPeriod As Guid In syncVisionPeriodGuids
            If VisionPeriodGuidString <> "" Then
                VisionPeriodGuidString &= ","
            End If
            VisionPeriodGuidString &= "'" & VisionPeriod.ToString & "'"
        Next
        Using cn As New DatabaseConnection
            Using t = cn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using Delete As New SqliteClient.SqliteCommand("Delete from " & TableName & " where [VisionPeriod] In (" & VisionPeriodGuidString & ")", cn.Connection, t)
                        With Delete
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Delete)
                            End Try
                        End With
                    End Using
                Else
                    Using setToDeleted As New SqliteClient.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionPeriod] In (" & VisionPeriodGuidString & ")", cn.Connection, t)
                        With setToDeleted
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(setToDeleted)
                            End Try
                        End With
                    End Using
                End If
                t.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text ANDed inside parentheses with the RecordDeleted filter, so an OR
    ''' inside it cannot bring back soft-deleted rows. Example: Predicate Focus = 1 on the normal
    ''' table gives Select * from tblVisionPeriod where (Focus = 1) and
    ''' tblVisionPeriod.RecordDeleted = 0 order by tblVisionPeriod.VisionPeriodDsc.
    ''' </summary>
    Public Async Function VisionPeriodLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionPeriodModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKVisionPeriodModel)
        Dim m As New List(Of LKVisionPeriodModel)
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sql As String = ""
        ' A sort order supplied by the base proxy wins; an empty one falls back to ordering by
        ' description.
        Dim Sort As String = GetLookupListSortOrder()
        If Sort = "" Then Sort = "order by " & TableName & ".VisionPeriodDsc"
        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & Sort
        Else
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Sort
        End If
        Using cn As New DatabaseConnection
            ' Read-only query, so no transaction is opened here.
            Using cmd As New SqliteClient.SqliteCommand(sql, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read = True
                            m.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' No matching rows gives an empty list with Success unchanged, not an error.
                    reply.ModelList = m
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a table-qualified GUID predicate, so a soft-deleted or missing
    ''' row returns a successful reply whose Model is Nothing.
    ''' </summary>
    Public Async Function VisionPeriodLookupItemAsync(VisionPeriod As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionPeriodModel))
        Dim reply As New ServerLKModelReplyContext(Of LKVisionPeriodModel)
        Dim TableName As String = If(UseMasterDatabase, "tblVisionPeriodMaster", "tblVisionPeriod")
        ' The GUID is formatted with the default D format, matching the text stored by the upsert.
        Dim ListReply As ServerLKModelListReplyContext(Of LKVisionPeriodModel) = Await VisionPeriodLookupAsync(String.Format(TableName & ".VisionPeriod = '{0}'", VisionPeriod))
        If ListReply.Success Then
            reply.Model = ListReply.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is copied over so callers of this method still see
            ' the failing SQL.
            reply.SetError(ListReply.ErrorContext, "")
        End If
        Return reply
    End Function

#End Region

    ''' <summary>
    ''' Asks the remote service for one page of models; Offset and Take default to the first 10000
    ''' rows. The Boolean is written into the query string as True or False.
    ''' </summary>
    Public Async Function GetVisionPeriodModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionPeriodModel))
        Dim paramString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context, so nothing after it may touch UI state.
        Return Await GetModelListAsync(Of VisionPeriodModel)("VisionPeriod/GetVisionPeriodModelList", paramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single model from the VisionPeriod resource, passing the GUID in its default text
    ''' form as the query parameter.
    ''' </summary>
    Public Async Function GetVisionPeriodModelAsync(ByVal VisionPeriod As Guid) As Task(Of ServerModelReplyContext(Of VisionPeriodModel))
        Dim paramString As String = $"VisionPeriod={VisionPeriod}"
        Return Await GetModelAsync(Of VisionPeriodModel)("VisionPeriod", paramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after the server confirms, so a failed call leaves the model's
    ''' change state in place and a retry still sends it.
    ''' </summary>
    Public Async Function UpdateVisionPeriodModelAsync(ByVal VisionPeriodModel As VisionPeriodModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of VisionPeriodModel)("VisionPeriod", VisionPeriodModel).ConfigureAwait(False)
        If reply.Success = True Then
            VisionPeriodModel.AcceptAllChanges()
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those get AcceptAllChanges after
    ''' success; unchanged ones are skipped. An empty input returns a new reply without calling the
    ''' service, while a non-empty input whose models are all unchanged still sends an empty list. A
    ''' Nothing list throws on Count.
    ''' </summary>
    Public Async Function UpdateVisionPeriodModelListAsync(ByVal VisionPeriodModels As List(Of VisionPeriodModel)) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        If VisionPeriodModels.Count > 0 Then
            ' Or, not OrElse, so IsDeleted is evaluated for every model even when
            ' IsAddedOrModified is already True.
            Dim filteredList As List(Of VisionPeriodModel) = VisionPeriodModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            reply = Await UpdateModelListAsync(Of VisionPeriodModel)("VisionPeriod", filteredList).ConfigureAwait(False)
            If reply.Success = True Then
                For Each vp As VisionPeriodModel In filteredList
                    vp.AcceptAllChanges()
                Next
            End If
        Else
            reply = New ServerReplyContext
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Delegates to the base sync fetch with this resource name. The caller pages through server
    ''' changes since LastSyncDateTime with Offset and Take, split by customer and owner according
    ''' to SyncSplitMode.
    ''' </summary>
    Public Async Function GetVisionPeriodToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionPeriodModel))
        Return Await GetToSyncAsync(Of VisionPeriodModel)("VisionPeriod", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps one model in a one-element list so it takes the same upsert, timestamp and transaction
    ''' path as a batch.
    ''' </summary>
    Public Async Function UpdateVisionPeriodToSyncAsync(ByVal RecordInSync As Boolean, VisionPeriodModel As VisionPeriodModel) As Task(Of ServerReplyContext)
        Return Await UpdateVisionPeriodListToSyncAsync(RecordInSync, New List(Of VisionPeriodModel) From {VisionPeriodModel})
    End Function

End Class
