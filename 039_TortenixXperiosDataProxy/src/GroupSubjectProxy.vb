' Keeps group-to-subject link records in step between a local SQLite table and a remote service,
' reading and writing the local copy directly and the remote copy through the base proxy's HTTP
' helpers. Each local method picks the table name the same way: tblGroupSubject, or
' tblGroupSubjectMaster when UseMasterDatabase is set, so that flag must be fixed by the
' constructor before any call. ValidateLocalTable is meant to run before the local sync and lookup
' methods, since it creates or rebuilds the table they query. The sync writers upsert or delete
' rows inside one transaction each, and the lookup readers filter out rows whose RecordDeleted
' flag is set.
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite

Public Class GroupSubjectProxy
    Inherits TortenixBaseProxy

#Region " Constructors "

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base proxy
    ''' initialises them to.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
    ''' picking an overload changes which API service is used unless the flag is passed explicitly.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so remote calls made through this overload depend on the key the base proxy
    ''' already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region " Local Database Calls "

    ''' <summary>
    ''' ReplyObject reports whether the existing table was kept: True when it exists at version 1,
    ''' False when it had to be dropped and recreated. Success goes False, with the failing step's
    ''' ErrorContext, when any version lookup, existence check, drop or create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim output As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"

        Using dbConnection As DatabaseConnection = New DatabaseConnection
            ' cv is the schema version this code expects. A stored version of 0 or 2, or a missing
            ' table, all lead to a rebuild below.
            Dim cv As Integer = 1
            Dim fsr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(table, dbConnection.Connection)
            If Not fsr.Success Then
                ' A failed version read returns at once with ReplyObject False, before the table
                ' is touched.
                output = fsr.AsServerObjectReplyContext(Of Boolean)(False)
                Return output
            End If
            Dim tx As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(table, dbConnection.Connection)
            If Not tx.Success Then
                ' The TableExists reply is already of type Boolean, so it is handed back unchanged
                ' on failure.
                Return tx
            End If
            If fsr.ReplyObject <> cv OrElse Not tx.ReplyObject Then
                Dim create As List(Of String)
                ' The drop runs only when the table exists, which happens when only the version
                ' differs. Dropping discards every local row, so the rebuilt table starts empty.
                If tx.ReplyObject Then
                    Dim dropr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & table & "", dbConnection.Connection)
                    If Not dropr.Success Then
                        output.Success = False
                        output.ErrorContext = dropr.ErrorContext
                        Return output
                    End If
                End If
                ' The create script can hold several statements. They run in order and stop at the
                ' first failure, which can leave a partly created schema behind.
                create = GroupSubjectModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sql As String In create
                    Dim cr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbConnection.Connection)
                    If Not cr.Success Then
                        output.Success = False
                        output.ErrorContext = cr.ErrorContext
                        Return output
                    End If
                Next
                ' False tells the caller that the table is new and empty, even though Success
                ' stays True.
                output.ReplyObject = False
            End If
        End Using
        Return output
    End Function

#End Region

#Region " Common Reading "

    ''' <summary>
    ''' Each of the three columns is stored as text and parsed with Guid.Parse, which throws on an
    ''' empty or malformed value. The lookup method below catches that and turns it into an error
    ''' reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGroupSubjectModel
        Dim output As New LKGroupSubjectModel With {.GroupSubject = Guid.Parse(sdr("GroupSubject")), .GroupID = Guid.Parse(sdr("GroupID")), .Subject = Guid.Parse(sdr("Subject"))}
        Return output
    End Function

    ''' <summary>
    ''' The lookup methods append a where clause and sort order to this string, so it must end with
    ''' the table name and carry no clause of its own.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Return "Select * from " & table & ""
    End Function

#End Region

#Region " Sync Functions "

    Public Async Function UpdateGroupSubjectToSyncAsync(ByVal RecordInSync As Boolean, GroupSubjectModel As GroupSubjectModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that a single record and a list share the
        ' same transaction and upsert logic.
        Return Await UpdateGroupSubjectListToSyncAsync(RecordInSync, New List(Of GroupSubjectModel) From {GroupSubjectModel})
    End Function

    ''' <summary>
    ''' Upserts every model in one deferred transaction: a select on the GroupSubject key decides
    ''' between update and insert. The method returns on the first failure before Commit, and
    ''' disposing an uncommitted transaction rolls back rows already written in the same call.
    ''' RecordInSync True marks rows as matching the server, with ModifiedDateTime null and
    ''' LastSyncDateTime now. False marks them as local edits, with ModifiedDateTime now and the
    ''' model's own LastSyncDateTime kept.
    ''' </summary>
    Public Async Function UpdateGroupSubjectListToSyncAsync(ByVal RecordInSync As Boolean, GroupSubjectModels As List(Of GroupSubjectModel)) As Task(Of ServerReplyContext)
        Dim output As New ServerReplyContext
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Using dbConnection As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' write lock is only taken when the first statement runs.
            Using trn As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model. Their
                    ' parameters are cleared before each use, so values from the previous model
                    ' cannot carry over.
                    Using scmd As New SqliteCommand("Select [GroupSubject] from " & table & " where GroupSubject = @GroupSubject", dbConnection.Connection, trn)
                        scmd.CommandType = CommandType.Text
                        Using ucmd As New SqliteCommand("Update " & table & " Set [GroupSubject] = @GroupSubject,[GroupID] = @GroupID,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupSubject]= @GroupSubject", dbConnection.Connection, trn)
                            ucmd.CommandType = CommandType.Text
                            Using icmd As New SqliteCommand("Insert into " & table & "([GroupSubject],[GroupID],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupSubject,@GroupID,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnection.Connection, trn)
                                icmd.CommandType = CommandType.Text
                                For Each m As GroupSubjectModel In GroupSubjectModels
                                    Dim found As Boolean = False
                                    scmd.Parameters.Clear()
                                    scmd.Parameters.AddWithValue("@GroupSubject", m.GroupSubject.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                                            ' Any returned row counts as a match. The row's
                                            ' contents are never read, only whether one exists.
                                            While sdr.Read
                                                found = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        output.Success = False
                                        output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmd)
                                        Return output
                                    End Try
                                    ' The update leaves RecordDeleted as it is, so a soft-deleted
                                    ' row stays deleted even when its other fields are refreshed.
                                    ' Only the insert path writes RecordDeleted = 0.
                                    If found Then
                                        ucmd.Parameters.Clear()
                                        Try
                                            ucmd.Parameters.AddWithValue("@GroupSubject", m.GroupSubject.ToString)
                                            ucmd.Parameters.AddWithValue("@GroupID", m.GroupID.ToString)
                                            ucmd.Parameters.AddWithValue("@Subject", m.Subject.ToString)

                                            If RecordInSync Then
                                                ucmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                ' Timestamps are written as local-time text with
                                                ' millisecond precision (year-month-day
                                                ' hour:minute:second.milliseconds), so text
                                                ' comparisons sort them in time order.
                                                ucmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                ucmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                ' A model whose LastSyncDateTime was never set is
                                                ' written as DateTime's minimum value in this
                                                ' format, not as null.
                                                ucmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If

                                            Await ucmd.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            output.Success = False
                                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(ucmd)
                                            Return output
                                        End Try
                                    Else
                                        Try
                                            icmd.Parameters.Clear()
                                            icmd.Parameters.AddWithValue("@GroupSubject", m.GroupSubject.ToString)
                                            icmd.Parameters.AddWithValue("@GroupID", m.GroupID.ToString)
                                            icmd.Parameters.AddWithValue("@Subject", m.Subject.ToString)

                                            If RecordInSync Then
                                                icmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                icmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                icmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                icmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If

                                            Await icmd.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            output.Success = False
                                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(icmd)
                                            Return output
                                        End Try
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    output.Success = False
                    output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    output.ErrorContext.AdditionalInformation = "Connection String : " & dbConnection.Connection.ConnectionString
                    Return output
                End Try
                trn.Commit()
            End Using
        End Using
        Return output
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row for good, because the server already agrees. False only
    ''' sets RecordDeleted = 1, so the row is hidden from lookups but still present for a later
    ''' sync. A key with no matching row changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteGroupSubjectToSyncAsync(ByVal RecordInSync As Boolean, GroupSubject As Guid) As Task(Of ServerReplyContext)
        Dim output As New ServerReplyContext
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Using dbConnection As New DatabaseConnection
            Using trn As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & table & " where [GroupSubject] = @GroupSubject", dbConnection.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@GroupSubject", GroupSubject.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            output.Success = False
                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [GroupSubject] = @GroupSubject", dbConnection.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@GroupSubject", GroupSubject.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            output.Success = False
                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commit runs on both branches, so the caller learns of a failed statement only
                ' through output.Success.
                trn.Commit()
            End Using
        End Using
        Return output
    End Function

    ''' <summary>
    ''' Deletes or soft-deletes a batch in a single statement by putting every key into one IN list,
    ''' instead of running a parameterised statement per key.
    ''' </summary>
    Public Async Function DeleteGroupSubjectListToSyncAsync(ByVal RecordInSync As Boolean, syncGroupSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim output As New ServerReplyContext
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Dim rms As String = ""
        ' The keys become a comma-separated list of quoted lowercase hyphenated Guid strings. For
        ' two keys a and b the list reads 'a','b', and the comma is added only before the second
        ' and later keys.
        For Each r As Guid In syncGroupSubjectGuids
            If rms <> "" Then
                rms &= ","
            End If
            rms &= "'" & r.ToString & "'"
        Next
        Using dbConnection As New DatabaseConnection
            Using trn As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                ' The same hard-delete versus soft-delete rule applies as in the single-key method
                ' above.
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & table & " where [GroupSubject] In (" & rms & ")", dbConnection.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            output.Success = False
                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [GroupSubject] In (" & rms & ")", dbConnection.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            output.Success = False
                            output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' As in the single-key delete, Commit runs even when the statement failed and the
                ' failure is reported only in output.
                trn.Commit()
            End Using
        End Using
        Return output
    End Function

#End Region

#Region " Lookup Functions "

    ''' <summary>
    ''' Builds "Select * from table where ... RecordDeleted = 0 order by ...", so soft-deleted rows
    ''' never appear. The Predicate is raw SQL that refers to columns by table-qualified name and is
    ''' pasted in as written. An empty list with Success True means nothing matched.
    ''' </summary>
    Public Async Function GroupSubjectLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupSubjectModel))
        Dim output As New ServerLKModelListReplyContext(Of LKGroupSubjectModel)
        Dim LKGroupSubjectModels As New List(Of LKGroupSubjectModel)
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Dim cmds As String = ""
        ' The base proxy may supply a sort clause. An empty result falls back to ordering by
        ' GroupID.
        Dim sortOrder As String = Me.GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by " & table & ".GroupID"
        End If
        cmds = Me.LookupSQL
        If Predicate = "" Then
            cmds &= " where " & table & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate goes inside parentheses so that an OR in it cannot bypass the deleted
            ' filter. For example, "a OR b" becomes "where (a OR b) and
            ' tblGroupSubject.RecordDeleted = 0 order by tblGroupSubject.GroupID".
            cmds &= " where (" & Predicate & ") and " & table & ".RecordDeleted = 0 " & sortOrder
        End If
        Using dbConnection As New DatabaseConnection
            Using cmd As New SqliteCommand(cmds, dbConnection.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            LKGroupSubjectModels.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read, so a failure
                    ' part-way leaves it unset instead of partly filled.
                    output.ModelList = LKGroupSubjectModels
                Catch ex As Exception
                    output.Success = False
                    output.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    output.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return output
    End Function

    ''' <summary>
    ''' Reuses the list lookup with an equality predicate on the key. Because the deleted filter
    ''' still applies, a soft-deleted record comes back as Model Nothing with Success True, the same
    ''' as a missing one.
    ''' </summary>
    Public Async Function GroupSubjectLookupItemAsync(ByVal GroupSubject As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupSubjectModel))
        Dim output As New ServerLKModelReplyContext(Of LKGroupSubjectModel)
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        ' The Guid is formatted into the default hyphenated text, which matches how the sync
        ' writers store the key.
        Dim r As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await GroupSubjectLookupAsync(String.Format(table & ".GroupSubject = '{0}'", GroupSubject))
        If r.Success Then
            output.Model = r.ModelList.FirstOrDefault
        Else
            ' Errors are copied from the list reply so the caller sees the same ErrorContext the
            ' lookup produced.
            output.SetError(r.ErrorContext, "")
        End If
        Return output
    End Function

    ''' <summary>
    ''' Returns every non-deleted link for one group, sorted as in the main lookup.
    ''' </summary>
    Public Async Function GroupSubjectLookupByGroupIDAsync(ByVal GroupID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupSubjectModel))
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Return Await GroupSubjectLookupAsync(String.Format("{0}.GroupID = '{1}'", table, GroupID))
    End Function

    ''' <summary>
    ''' Returns every non-deleted link for one subject. This and the group lookup build their
    ''' predicate the same way as the single-item lookup.
    ''' </summary>
    Public Async Function GroupSubjectLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupSubjectModel))
        Dim table As String = "tblGroupSubject"
        If Me.UseMasterDatabase Then table &= "Master"
        Return Await GroupSubjectLookupAsync(String.Format("{0}.Subject = '{1}'", table, Subject))
    End Function

#End Region

#Region " Model Calls "

    ''' <summary>
    ''' Sends a remote request whose query string reads, with the defaults,
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000". Offset and Take let the caller page
    ''' through large result sets.
    ''' </summary>
    Public Async Function GetGroupSubjectModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))
        Dim qs As String = String.Format(("IncludeArchive={0}" & "&Offset={1}&Take={2}"), IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation run on any thread, so callers must not
        ' assume they are back on a UI thread once it returns.
        Return Await Me.GetModelListAsync(Of GroupSubjectModel)("GroupSubject/GetGroupSubjectModelList", qs).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model from the server by key, passing the Guid as the GroupSubject query value.
    ''' </summary>
    Public Async Function GetGroupSubjectModelAsync(ByVal GroupSubject As Guid) As Task(Of ServerModelReplyContext(Of GroupSubjectModel))
        Dim qs As String = String.Format("GroupSubject={0}", GroupSubject)
        Return Await Me.GetModelAsync(Of GroupSubjectModel)("GroupSubject", qs).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asks the server for every link belonging to one group.
    ''' </summary>
    Public Async Function GetGroupSubjectModelListByGroupIDAsync(ByVal GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))
        Dim qs As String = String.Format("GroupID={0}", GroupID)
        Return Await Me.GetModelListAsync(Of GroupSubjectModel)("GroupSubject/GetGroupSubjectModelListByGroupID", qs).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asks the server for every link belonging to one subject.
    ''' </summary>
    Public Async Function GetGroupSubjectModelListBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))
        Dim qs As String = String.Format("Subject={0}", Subject)
        Return Await Me.GetModelListAsync(Of GroupSubjectModel)("GroupSubject/GetGroupSubjectModelListBySubject", qs).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupSubjectModelAsync(ByVal GroupSubjectModel As GroupSubjectModel) As Task(Of ServerReplyContext)
        Dim output As ServerReplyContext = Await Me.UpdateModelAsync("GroupSubject", GroupSubjectModel).ConfigureAwait(False)
        ' Change tracking is cleared only when the server accepted the save, so a failed save
        ' leaves the model still flagged as changed.
        If output.Success Then GroupSubjectModel.AcceptAllChanges()
        Return output
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent. An empty input list returns a default reply
    ''' without calling the server, but a non-empty list with no changes still calls it with an
    ''' empty list.
    ''' </summary>
    Public Async Function UpdateGroupSubjectModelListAsync(ByVal GroupSubjectModels As List(Of GroupSubjectModel)) As Task(Of ServerReplyContext)
        If GroupSubjectModels.Count > 0 Then
            ' Or is used instead of OrElse, so both flags are read for every model. The result is
            ' the same either way.
            Dim changedModels As List(Of GroupSubjectModel) = GroupSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim output As ServerReplyContext = Await Me.UpdateModelListAsync("GroupSubject", changedModels).ConfigureAwait(False)
            If output.Success Then
                ' Only the models that were actually sent have their change tracking cleared, and
                ' only after the whole batch succeeded.
                For Each m As GroupSubjectModel In changedModels
                    m.AcceptAllChanges()
                Next
            End If
            Return output
        End If
        Return New ServerReplyContext
    End Function

#End Region

#Region " Sync Calls "

    ''' <summary>
    ''' Passes the sync window and paging values straight to the base proxy's generic sync fetch,
    ''' using the GroupSubject resource name. It returns the server-side records for the local sync
    ''' writers above to apply.
    ''' </summary>
    Public Async Function GetGroupSubjectToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GroupSubjectModel))
        Return Await GetToSyncAsync(Of GroupSubjectModel)("GroupSubject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class
