' Keeps group equipment records in a local SQLite table and exchanges them with a remote service
' through methods inherited from TortenixBaseProxy. Every method works out the table name again
' from UseMasterDatabase, giving either tblGroupEquipment or tblGroupEquipmentMaster, so the
' constructor's choice decides which table all later calls touch. ValidateLocalTable should run
' first so the table exists at the expected version. The sync methods then upsert or delete rows
' inside a transaction, and the lookup methods read rows that are not flagged deleted into
' LKGroupEquipmentModel objects. The remaining async methods only build a route name and filter
' string for the inherited service calls.
Imports System.Data.Common
Imports System.Net.Http
Imports System.Reflection
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class GroupEquipmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of the inherited flags or the key, so they keep whatever values TortenixBaseProxy
    ''' gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the constructor below, so
    ''' the two overloads differ when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is assigned on this path, so service calls rely on whatever key the base class
    ''' already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject comes back True when the table already exists at version 1, and False when the
    ''' table was (re)built. Success False means a step failed. For example, a stored version of 0
    ''' with the table present drops the table, recreates it and returns ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Result As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection
            ' This is the schema version the local table must report. The check below compares the
            ' stored version against this value.
            Dim DBVersionNo As Integer = 1
            Dim dbVersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName, DBConn.Connection)
            ' When the version lookup fails, the method stops before inspecting or changing the
            ' table.
            If Not dbVersionReply.Success Then
                Result = dbVersionReply.AsServerObjectReplyContext(False)
                Return Result
            End If

            Dim tblReply = LocalDatabase.TableExists(TableName, DBConn.Connection)
            If Not tblReply.Success Then
                ' The TableExists reply is returned as is, so its error context reaches the caller
                ' unchanged.
                Return tblReply
            End If

            ' The table is rebuilt when the stored version differs or when the table is absent.
            ' The inner check decides whether a drop is needed first.
            If dbVersionReply.ReplyObject <> DBVersionNo OrElse (Not tblReply.ReplyObject) Then
                If tblReply.ReplyObject Then 'Drop the existing table
                    ' The drop runs only when the table exists, because dropping a missing table
                    ' would make ExecuteLocalSQL fail.
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBConn.Connection)
                    If Not dropReply.Success Then
                        Result.Success = False
                        Result.ErrorContext = dropReply.ErrorContext
                        ' Returns the prepared failure reply and skips creating the table.
                        Return Result
                    End If
                End If

                ' The statements come from the model and run in list order. The first one that
                ' fails ends the method with its error context.
                Dim createSQLStatements As List(Of String) = GroupEquipmentModel.GetCreateSQLite(UseMasterDatabase)
                For Each createSQL In createSQLStatements
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(createSQL, DBConn.Connection)
                    If Not createReply.Success Then
                        Result.Success = False
                        Result.ErrorContext = createReply.ErrorContext
                        Return Result
                    End If
                Next
                ' False tells the caller that the table was just created, rather than found ready.
                Result.ReplyObject = False
            End If
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' Maps one lookup row by column name, so the SELECT must return these exact columns.
    ''' Guid.Parse throws when a key column holds non-GUID text or NULL. The other fields use Visual
    ''' Basic's implicit conversion from Object. The only caller here wraps the read in a Try, so
    ''' these exceptions become error replies.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGroupEquipmentModel
        Return New LKGroupEquipmentModel With {
            .GroupEquipment = Guid.Parse(sdr("GroupEquipment")),
            .GroupEquipmentDsc = sdr("GroupEquipmentDsc"),
            .GroupID = Guid.Parse(sdr("GroupID")),
            .SizeRequired = sdr("SizeRequired"),
            .SizeExample = sdr("SizeExample"),
            .Mandatory = sdr("Mandatory"),
            .Cost = sdr("Cost")
        }
    End Function

    ''' <summary>
    ''' Returns an unfiltered SELECT on the chosen table. GroupEquipmentLookupAsync appends the
    ''' WHERE and ORDER BY clauses.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim SQL As String
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        SQL = "Select * from " & TableName & ""
        Return SQL
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same transaction and
    ''' timestamp rules as a batch.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentToSyncAsync(RecordInSync As Boolean, GroupEquipmentModel As GroupEquipmentModel) As Task(Of ServerReplyContext)
        Return Await UpdateGroupEquipmentListToSyncAsync(RecordInSync, New List(Of GroupEquipmentModel) From {GroupEquipmentModel})
    End Function

    ''' <summary>
    ''' Upserts each model by its GroupEquipment key: a SELECT checks whether the row exists, then
    ''' an UPDATE or an INSERT follows. The whole list shares one transaction. RecordInSync True
    ''' clears ModifiedDateTime and stamps LastSyncDateTime with the current local time. False
    ''' stamps ModifiedDateTime with now and keeps the model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentListToSyncAsync(RecordInSync As Boolean, GroupEquipmentModels As List(Of GroupEquipmentModel)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection
            ' Microsoft.Data.Sqlite treats True here as a deferred transaction, so locks are taken
            ' only when the first statement touches the database.
            Using dbTransaction = DBConn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Each iteration
                ' clears the parameters before adding new ones so values from the previous model
                ' are not left behind.
                Using selectCMD As New SqliteCommand("Select " & "[GroupEquipment]" & " from " & TableName & " where GroupEquipment = @GroupEquipment", DBConn.Connection, dbTransaction)
                selectCMD.CommandType = System.Data.CommandType.Text
                Using updateCMD As New SqliteCommand("Update " & TableName & " Set " & "[GroupEquipment] = @GroupEquipment" & "," & "[GroupEquipmentDsc] = @GroupEquipmentDsc" & "," & "[GroupID] = @GroupID" & "," & "[SizeRequired] = @SizeRequired" & "," & "[SizeExample] = @SizeExample" & "," & "[Mandatory] = @Mandatory" & "," & "[Cost] = @Cost" & "," & "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  " & "[GroupEquipment]" & "= @GroupEquipment", DBConn.Connection, dbTransaction)
                updateCMD.CommandType = System.Data.CommandType.Text
                ' Inserted rows always get RecordDeleted = 0. The UPDATE above leaves
                ' RecordDeleted alone, so a row already flagged deleted stays flagged after an
                ' update.
                Using insertCMD As New SqliteCommand("Insert into " & TableName & "(" & "[GroupEquipment]" & "," & "[GroupEquipmentDsc]" & "," & "[GroupID]" & "," & "[SizeRequired]" & "," & "[SizeExample]" & "," & "[Mandatory]" & "," & "[Cost]" & "," & "[ModifiedDateTime]" & "," & "[LastSyncDateTime]" & "," & "[RecordDeleted]" & ") values " & "(@GroupEquipment,@GroupEquipmentDsc,@GroupID,@SizeRequired,@SizeExample,@Mandatory,@Cost,@ModifiedDateTime,@LastSyncDateTime" & ",0" & ")", DBConn.Connection, dbTransaction)
                insertCMD.CommandType = System.Data.CommandType.Text

                Try
                    For Each GroupEquipmentModel In GroupEquipmentModels
                        Dim RecordExists As Boolean = False
                        selectCMD.Parameters.Clear()
                        ' Keys are compared as text from Guid.ToString(), so the stored values
                        ' must be in that same hyphenated form to match.
                        selectCMD.Parameters.AddWithValue("@GroupEquipment", GroupEquipmentModel.GroupEquipment.ToString())
                        Try
                            Using selectReader As SqliteDataReader = Await selectCMD.ExecuteReaderAsync()
                                ' The reader is drained fully. Any returned row marks the record
                                ' as existing.
                                While selectReader.Read()
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            Result.Success = False
                            ' The error names this method, and the failing SELECT is documented
                            ' through ProxyHelper so the caller can see what ran.
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
                            Return Result
                        End Try
                        If RecordExists Then
                            updateCMD.Parameters.Clear()
                            Try
                                updateCMD.Parameters.AddWithValue("@GroupEquipment", GroupEquipmentModel.GroupEquipment.ToString())
                                updateCMD.Parameters.AddWithValue("@GroupEquipmentDsc", GroupEquipmentModel.GroupEquipmentDsc)
                                updateCMD.Parameters.AddWithValue("@GroupID", GroupEquipmentModel.GroupID.ToString())
                                updateCMD.Parameters.AddWithValue("@SizeRequired", GroupEquipmentModel.SizeRequired)
                                updateCMD.Parameters.AddWithValue("@SizeExample", GroupEquipmentModel.SizeExample)
                                updateCMD.Parameters.AddWithValue("@Mandatory", GroupEquipmentModel.Mandatory)
                                updateCMD.Parameters.AddWithValue("@Cost", GroupEquipmentModel.Cost)
                                ' An in-sync record has no pending local change, so
                                ' ModifiedDateTime is NULL. Both stamps use the yyyy-MM-dd
                                ' HH:mm:ss.fff text format in local time.
                                If RecordInSync Then
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ' A local change is stamped with now, while the model's
                                    ' LastSyncDateTime is written back so the record's previous
                                    ' sync point is kept.
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEquipmentModel.LastSyncDateTime))
                                End If

                                ' The WHERE clause matches on GroupEquipment and the SET rewrites
                                ' that column with the same value, so the key never changes.
                                Await updateCMD.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                Return Result
                            End Try
                        Else
                            Try
                                insertCMD.Parameters.Clear()
                                insertCMD.Parameters.AddWithValue("@GroupEquipment", GroupEquipmentModel.GroupEquipment.ToString())
                                insertCMD.Parameters.AddWithValue("@GroupEquipmentDsc", GroupEquipmentModel.GroupEquipmentDsc)
                                insertCMD.Parameters.AddWithValue("@GroupID", GroupEquipmentModel.GroupID.ToString())
                                insertCMD.Parameters.AddWithValue("@SizeRequired", GroupEquipmentModel.SizeRequired)
                                insertCMD.Parameters.AddWithValue("@SizeExample", GroupEquipmentModel.SizeExample)
                                insertCMD.Parameters.AddWithValue("@Mandatory", GroupEquipmentModel.Mandatory)
                                insertCMD.Parameters.AddWithValue("@Cost", GroupEquipmentModel.Cost)
                                ' This uses the same timestamp rule as the update branch, so
                                ' inserted and updated rows carry matching sync markers.
                                If RecordInSync Then
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupEquipmentModel.LastSyncDateTime))
                                End If

                                Await insertCMD.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                Result.Success = False
                                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                                ' Like the select and update failures, this returns at once,
                                ' so the Commit below is not reached.
                                Return Result
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches anything thrown outside the inner handlers, for example iterating a
                    ' Nothing list. The connection string is attached because no single command is
                    ' at fault.
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    Result.ErrorContext.AdditionalInformation = "Connection String : " & DBConn.Connection.ConnectionString
                    Return Result
                End Try
                ' Every failure returns earlier, so the transaction is disposed uncommitted
                ' and the whole batch is rolled back.
                dbTransaction.Commit()
                End Using
                End Using
                End Using
            End Using
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is kept and flagged
    ''' RecordDeleted = 1, which the lookup queries filter out. A key that matches no row changes
    ''' nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentToSyncAsync(RecordInSync As Boolean, GroupEquipment As Guid) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection

            Using dbTransaction = DBConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where " & "[GroupEquipment]" & " = @GroupEquipment", DBConn.Connection, dbTransaction)
                        deleteCMD.CommandType = System.Data.CommandType.Text
                        ' This catch records the error but does not return, so the Commit below
                        ' still runs. The caller must check Success.
                        Try
                            deleteCMD.Parameters.AddWithValue("@GroupEquipment", GroupEquipment.ToString())
                            Await deleteCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    ' This soft delete only sets the flag and leaves the other columns, including
                    ' the timestamps, untouched.
                    Using updateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " & "[GroupEquipment]" & " = @GroupEquipment", DBConn.Connection, dbTransaction)
                        updateCMD.CommandType = System.Data.CommandType.Text
                        Try
                            updateCMD.Parameters.AddWithValue("@GroupEquipment", GroupEquipment.ToString())
                            Await updateCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                        End Try
                    End Using
                End If
                dbTransaction.Commit()
            End Using
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' Builds one IN list from all the keys. For two GUIDs a and b the text becomes 'a','b'. An
    ''' empty list produces an empty parenthesised list. Errors are recorded in Result and, as in
    ''' the single-key version, the transaction is still committed.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentListToSyncAsync(RecordInSync As Boolean, syncGroupEquipmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        Dim GroupEquipmentIDs As String = ""
        For Each GroupEquipment In syncGroupEquipmentGuids
            If GroupEquipmentIDs <> "" Then GroupEquipmentIDs &= ","
            ' Each GUID is quoted and inlined into the SQL text. Guid.ToString yields only hex
            ' digits and hyphens.
            GroupEquipmentIDs &= "'" & GroupEquipment.ToString & "'"
        Next
        Using DBConn As New DatabaseConnection
            Using dbTransaction = DBConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where " & "[GroupEquipment]" & " In (" & GroupEquipmentIDs & ")", DBConn.Connection, dbTransaction)
                        deleteCMD.CommandType = System.Data.CommandType.Text
                        Try
                            Await deleteCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    ' This uses the same RecordDeleted = 1 update as the single-key method,
                    ' applied to every listed key in one statement.
                    Using getCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " & "[GroupEquipment]" & " In (" & GroupEquipmentIDs & ")", DBConn.Connection, dbTransaction)
                        getCMD.CommandType = System.Data.CommandType.Text
                        Try
                            Await getCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Result.Success = False
                            Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getCMD)
                        End Try
                    End Using
                End If
                dbTransaction.Commit()
            End Using
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses ahead of the RecordDeleted filter, so an OR
    ''' inside it cannot bypass that filter. For example, a GroupID predicate on tblGroupEquipment
    ''' becomes: Select * from tblGroupEquipment where (tblGroupEquipment.GroupID = '...') and
    ''' tblGroupEquipment.RecordDeleted = 0 order by tblGroupEquipment.GroupEquipmentDsc.
    ''' </summary>
    Public Async Function GroupEquipmentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentModel))
        Dim Result As New ServerLKModelListReplyContext(Of LKGroupEquipmentModel)
        Dim LKModels = New List(Of LKGroupEquipmentModel)
        Dim SearchSQL As String = ""
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by description.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".GroupEquipmentDsc"
        SearchSQL = LookupSQL()
        If Predicate = "" Then
            SearchSQL = SearchSQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            SearchSQL = SearchSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If
        Using DBConn As New DatabaseConnection
            Using selectCMD As New SqliteCommand(SearchSQL, DBConn.Connection)

                Try
                    selectCMD.CommandType = System.Data.CommandType.Text
                    Using selectReader As SqliteDataReader = Await selectCMD.ExecuteReaderAsync
                        While selectReader.Read
                            ' ReadLookup exceptions land in the catch below, so a single bad row
                            ' fails the whole lookup.
                            LKModels.Add(ReadLookup(selectReader))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read, so on failure it
                    ' is never set to a partial list.
                    Result.ModelList = LKModels
                Catch ex As Exception
                    Result.Success = False
                    Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
                End Try
            End Using
        End Using
        Return Result
    End Function

    Public Async Function GroupEquipmentLookupItemAsync(GroupEquipment As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupEquipmentModel))
        Dim Result As New ServerLKModelReplyContext(Of LKGroupEquipmentModel)
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        ' The key is formatted into a predicate and run through the general lookup, so a row
        ' flagged deleted is not found.
        Dim SearchResults As ServerLKModelListReplyContext(Of LKGroupEquipmentModel) = Await GroupEquipmentLookupAsync(String.Format(TableName & ".GroupEquipment = '{0}'", GroupEquipment))
        If SearchResults.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matches, while Success stays
            ' True.
            Result.Model = SearchResults.ModelList.FirstOrDefault
        Else
            ' The list reply's error context is copied across with an empty extra message.
            Result.SetError(SearchResults.ErrorContext, "")
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Returns every non-deleted row for the group, ordered like any other lookup.
    ''' </summary>
    Public Async Function GroupEquipmentLookupByGroupIDAsync(GroupID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentModel))
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase Then TableName &= "Master"
        Return Await GroupEquipmentLookupAsync(String.Format("{0}.GroupID = '{1}'", TableName, GroupID))
    End Function

    ''' <summary>
    ''' The filter is query-string text. With the defaults it reads
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetGroupEquipmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))
        Dim FilterString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of GroupEquipmentModel)("GroupEquipment/GetGroupEquipmentModelList", FilterString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The route is "GroupEquipment", and the key goes in the filter as
    ''' GroupEquipment=&lt;guid&gt;.
    ''' </summary>
    Public Async Function GetGroupEquipmentModelAsync(GroupEquipment As Guid) As Task(Of ServerModelReplyContext(Of GroupEquipmentModel))
        Dim FilterString As String = $"GroupEquipment={GroupEquipment}"
        Return Await GetModelAsync(Of GroupEquipmentModel)("GroupEquipment", FilterString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Only the route and the GroupID filter differ from the full list call.
    ''' </summary>
    Public Async Function GetGroupEquipmentModelListByGroupIDAsync(GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))
        Dim FilterString As String = $"GroupID={GroupID}"
        Return Await GetModelListAsync(Of GroupEquipmentModel)("GroupEquipment/GetGroupEquipmentModelListByGroupID", FilterString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after the service reports success, so a failed save leaves the
    ''' model marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentModelAsync(GroupEquipmentModel As GroupEquipmentModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of GroupEquipmentModel)("GroupEquipment", GroupEquipmentModel).ConfigureAwait(False)
        If Reply.Success Then
            GroupEquipmentModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent, and only those have their changes
    ''' accepted on success. An empty input list returns a new reply without calling the service.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentModelListAsync(GroupEquipmentModels As List(Of GroupEquipmentModel)) As Task(Of ServerReplyContext)
        If GroupEquipmentModels.Count > 0 Then
            Dim saveModels As List(Of GroupEquipmentModel) = GroupEquipmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of GroupEquipmentModel)("GroupEquipment", saveModels).ConfigureAwait(False)
            If Reply.Success Then
                For Each m In saveModels
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the inherited
    ''' GetToSyncAsync under the "GroupEquipment" route.
    ''' </summary>
    Public Async Function GetGroupEquipmentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GroupEquipmentModel))
        Return Await GetToSyncAsync(Of GroupEquipmentModel)("GroupEquipment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
