' Keeps a local SQLite copy of campaign stage records in step with a remote service, and passes
' model reads and writes through to that service. The local table is "tblCampaignStage", or
' "tblCampaignStageMaster" when UseMasterDatabase is set, and every local method works out that
' name the same way. ValidateLocalTable creates or rebuilds the table that the other local methods
' query. The sync methods upsert, soft-delete or hard-delete rows inside one transaction, and
' RecordInSync decides whether a row is stamped as matching the server or as a pending local
' change. Lookups return only rows whose RecordDeleted is 0, while the remaining async methods
' hand a route and query string to the inherited remote helpers.
Imports System.Data.Common
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Every operation reads UseMasterDatabase, UseUnauthorisedAPIService and APIKey from the base
''' class, so those must be set, through a constructor or directly, before the first call.
''' </summary>
Public Class CampaignStageProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every base setting at the value the base constructor gives it.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' For callers holding an API key. This overload defaults UseUnauthorisedAPIService to True,
    ''' while the Boolean-only overload below defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Sets no API key, so any key the remote calls need comes from the base class.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' ReplyObject True means the table already existed at the required version and was left alone.
    ''' False means it was created or rebuilt, which deletes any rows it held before, or that a step
    ''' failed and Success is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        Using dbConnection As New DatabaseConnection
            ' This is the schema version the stored table must report. Any other stored value
            ' triggers a rebuild.
            Dim reqVersionNo = 1
            Dim tableVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(localTableName, dbConnection.Connection)
            If tableVersionNoReply.Success = False Then
                ' The version-lookup failure is copied into a Boolean reply so the caller gets one
                ' consistent reply type.
                reply = tableVersionNoReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return reply
            End If
            Dim tableExistsReply = LocalDatabase.TableExists(localTableName, dbConnection.Connection)
            If tableExistsReply.Success = False Then
                Return tableExistsReply
            End If
            ' Worked cases: stored version 0 with the table present drops it and recreates it;
            ' version 1 with the table absent only creates it; version 1 with the table present
            ' skips the block and the reply stays True.
            If (tableVersionNoReply.ReplyObject <> reqVersionNo OrElse tableExistsReply.ReplyObject = False) Then
                If tableExistsReply.ReplyObject Then
                    ' The table is dropped before the create statements run, so the create
                    ' statements never meet an existing table.
                    Dim tableDropReply = LocalDatabase.ExecuteLocalSQL($"Drop table {localTableName}", dbConnection.Connection)
                    If tableDropReply.Success = False Then
                        reply.Success = tableDropReply.Success
                        reply.ErrorContext = tableDropReply.ErrorContext
                        Return reply
                    End If
                End If
                ' GetCreateSQLite returns a sequence of statements for the chosen table. They run
                ' in order, and the first failure stops the loop with its error.
                Dim assetStatusTypeList = CampaignStageModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In assetStatusTypeList
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, dbConnection.Connection)
                    If createReply.Success = False Then
                        reply.Success = createReply.Success
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model. Guid.Parse works here because the sync methods store
    ''' both keys as Guid text, and it throws if a column holds null or text that is not a Guid.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCampaignStageModel

        Return New LKCampaignStageModel With
            {
                .CampaignStage = Guid.Parse(sdr("CampaignStage")),
                .CampaignStageDsc = sdr("CampaignStageDsc"),
                .Campaign = Guid.Parse(sdr("Campaign")),
                .CampaignStageDate = sdr("CampaignStageDate"),
                .Archive = sdr("Archive")
            }

    End Function

    ''' <summary>
    ''' Has no WHERE clause. CampaignStageLookupAsync appends the filter and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        Return $"Select * from {localTableName}"

    End Function

    ''' <summary>
    ''' A single model is wrapped in a one-item list so it goes through the same transaction and
    ''' stamping rules as a batch.
    ''' </summary>
    Public Async Function UpdateCampaignStageToSyncAsync(RecordInSync As Boolean, CampaignStageModel As CampaignStageModel) As Task(Of ServerReplyContext)

        Return Await UpdateCampaignStageListToSyncAsync(RecordInSync, New List(Of CampaignStageModel) From {CampaignStageModel})

    End Function

    ''' <summary>
    ''' Upserts each model: a SELECT on the key decides between UPDATE and INSERT. All rows share
    ''' one transaction, so a failure on any item returns before Commit. Disposing the transaction
    ''' then rolls back the items already written in this call.
    ''' </summary>
    Public Async Function UpdateCampaignStageListToSyncAsync(RecordInSync As Boolean, CampaignStageModels As List(Of CampaignStageModel)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        Using dbConnection As New DatabaseConnection
            ' Microsoft.Data.Sqlite treats True here as a deferred transaction, so no database
            ' lock is taken until the first statement runs.
            Using Transaction = dbConnection.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once and reused for every model. Only their
                    ' parameters are cleared and refilled on each pass.
                    Dim selectCMD As New SqliteCommand($"Select [CampaignStage] from {localTableName} where CampaignStage = @CampaignStage",
                        dbConnection.Connection, Transaction)
                    selectCMD.CommandType = CommandType.Text
                    Dim updateCMD As New SqliteCommand($"Update {localTableName} Set [CampaignStage] = @CampaignStage,[CampaignStageDsc] = @CampaignStageDsc,[Campaign] = @Campaign,[CampaignStageDate] = @CampaignStageDate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CampaignStage]= @CampaignStage",
                                                       dbConnection.Connection, Transaction)
                    updateCMD.CommandType = CommandType.Text
                    Dim insertCMD As New SqliteCommand($"Insert into {localTableName}([CampaignStage],[CampaignStageDsc],[Campaign],[CampaignStageDate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CampaignStage,@CampaignStageDsc,@Campaign,@CampaignStageDate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                                                       dbConnection.Connection, Transaction)
                    insertCMD.CommandType = CommandType.Text
                    For Each CampaignStageModel In CampaignStageModels
                        Dim foundrow As Boolean = False
                        selectCMD.Parameters.Clear()
                        ' Keys are bound as Guid.ToString text, the same form ReadLookup parses
                        ' and the delete methods match against.
                        selectCMD.Parameters.AddWithValue("@CampaignStage", CampaignStageModel.CampaignStage.ToString)
                        Try
                            Using sdr = Await selectCMD.ExecuteReaderAsync
                                ' The reader is drained only to learn whether any row matched; no
                                ' column values are used.
                                While sdr.Read
                                    foundrow = True
                                End While
                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectCMD)
                            Return reply
                        End Try
                        If foundrow Then
                            updateCMD.Parameters.Clear()
                            Try
                                updateCMD.Parameters.AddWithValue("@CampaignStage", CampaignStageModel.CampaignStage.ToString)
                                updateCMD.Parameters.AddWithValue("@CampaignStageDsc", CampaignStageModel.CampaignStageDsc)
                                updateCMD.Parameters.AddWithValue("@Campaign", CampaignStageModel.Campaign.ToString)
                                ' Dates are stored as sortable local-time text. For example, a UTC
                                ' value of 10:00 read on a UTC+2 machine is written as "yyyy-MM-dd
                                ' 12:00:00.000". ToLocalTime treats a value of unspecified kind as
                                ' UTC.
                                updateCMD.Parameters.AddWithValue("@CampaignStageDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignStageModel.CampaignStageDate.ToLocalTime()))
                                updateCMD.Parameters.AddWithValue("@Archive", CampaignStageModel.Archive)
                                ' In-sync rows get a null ModifiedDateTime and LastSyncDateTime
                                ' set to now. Otherwise ModifiedDateTime is set to now and the
                                ' model's own LastSyncDateTime is kept, which marks the row as a
                                ' local change not yet sent.
                                If RecordInSync Then
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignStageModel.LastSyncDateTime))
                                End If
                                ' The UPDATE does not touch RecordDeleted, so a soft-deleted row
                                ' stays hidden from lookups even after its other columns change.
                                Await updateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCMD)
                                Return reply
                            End Try
                        Else
                            Try
                                insertCMD.Parameters.Clear()
                                insertCMD.Parameters.AddWithValue("@CampaignStage", CampaignStageModel.CampaignStage.ToString)
                                insertCMD.Parameters.AddWithValue("@CampaignStageDsc", CampaignStageModel.CampaignStageDsc)
                                insertCMD.Parameters.AddWithValue("@Campaign", CampaignStageModel.Campaign.ToString)
                                ' These values are formatted exactly as in the update branch, so
                                ' inserted and updated rows compare the same way as text.
                                insertCMD.Parameters.AddWithValue("@CampaignStageDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignStageModel.CampaignStageDate.ToLocalTime()))
                                insertCMD.Parameters.AddWithValue("@Archive", CampaignStageModel.Archive)
                                If RecordInSync Then
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignStageModel.LastSyncDateTime))
                                End If
                                ' New rows always start with RecordDeleted 0, as the INSERT text
                                ' fixes it.
                                Await insertCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCMD)
                                Return reply
                            End Try
                        End If

                    Next
                Catch ex As Exception
                    ' This handler catches failures outside the per-item handlers, such as
                    ' building the commands, so it records the connection string instead of a
                    ' command.
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = $"Connection String : {dbConnection.Connection.ConnectionString}"
                    Return reply
                End Try
                Transaction.Commit()
            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' When RecordInSync is true the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which hides the row from lookups but keeps it in the table.
    ''' </summary>
    Public Async Function DeleteCampaignStageToSyncAsync(RecordInSync As Boolean, CampaignStage As Guid) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        Using dbConnection As New DatabaseConnection
            Using Transaction = dbConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand($"Delete from {localTableName} where [CampaignStage] = @CampaignStage", dbConnection.Connection, Transaction)
                        With deleteCMD
                            .CommandType = CommandType.Text
                            Try
                                ' The key is bound as Guid text, matching how the upsert stored
                                ' it.
                                .Parameters.AddWithValue("@CampaignStage", CampaignStage.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCMD)
                            End Try

                        End With
                    End Using
                Else
                    ' A soft delete leaves ModifiedDateTime and LastSyncDateTime unchanged and
                    ' only flips RecordDeleted.
                    Using updateCMD As New SqliteCommand($"Update {localTableName} Set RecordDeleted = 1 where [CampaignStage] = @CampaignStage", dbConnection.Connection, Transaction)
                        With updateCMD
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@CampaignStage", CampaignStage.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCMD)
                            End Try

                        End With
                    End Using
                End If

                Transaction.Commit()
            End Using
        End Using

        Return reply

    End Function

    Public Async Function DeleteCampaignStageListToSyncAsync(RecordInSync As Boolean, syncCampaignStageGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        ' Builds a quoted, comma-separated IN list. For example, two Guids give 'guid1','guid2'.
        ' Guid values contain only hex digits and hyphens, so they need no escaping inside the
        ' quotes.
        Dim deleteCampaignStageGuidSQLList As String = ""
        For Each guid In syncCampaignStageGuids
            If deleteCampaignStageGuidSQLList <> "" Then
                deleteCampaignStageGuidSQLList += ","
            End If
            deleteCampaignStageGuidSQLList += $"'{guid.ToString}'"
        Next
        Using dbConnection As New DatabaseConnection
            Using Transaction = dbConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The key list is placed directly into the SQL text, so the command carries no
                    ' parameters.
                    Using deleteCMD As New SqliteCommand($"Delete from {localTableName} where [CampaignStage] In ({deleteCampaignStageGuidSQLList})",
                            dbConnection.Connection, Transaction)
                        With deleteCMD
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCMD)
                            End Try

                        End With
                    End Using
                Else
                    ' The same list drives the soft delete, which flags every matching row in one
                    ' statement.
                    Using updateCMD As New SqliteCommand($"Update {localTableName} Set RecordDeleted = 1 where [CampaignStage] In ({deleteCampaignStageGuidSQLList})",
                                                         dbConnection.Connection, Transaction)
                        With updateCMD
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCMD)
                            End Try

                        End With
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' Predicate is raw SQL placed directly into the WHERE clause, so callers must qualify column
    ''' names with the same table name LookupSQL uses.
    ''' </summary>
    Public Async Function CampaignStageLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCampaignStageModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKCampaignStageModel)
        Dim foundLKCampaignStageModels As New List(Of LKCampaignStageModel)

        Dim sql As String = ""
        Dim localTableName As String = "tblCampaignStage"
        If Me.UseMasterDatabase Then localTableName += "Master"
        ' A sort order from the base class takes priority. When it is empty, rows are ordered by
        ' description.
        Dim sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = $"order by {localTableName}.CampaignStageDsc"
        sql = LookupSQL()
        ' With no predicate the SQL reads "Select * from tblCampaignStage where
        ' tblCampaignStage.RecordDeleted = 0 order by tblCampaignStage.CampaignStageDsc".
        If Predicate = "" Then
            sql += $" where {localTableName}.RecordDeleted = 0 {sortOrder}"
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter. For example, "a or b" becomes "where (a or b) and ...
            ' RecordDeleted = 0".
            sql += $" where ({Predicate}) and {localTableName}.RecordDeleted = 0 {sortOrder}"
        End If
        Using dbConnection As New DatabaseConnection
            Using cmd As New SqliteCommand(sql, dbConnection.Connection)
                With cmd
                    Try
                        .CommandType = CommandType.Text
                        Using sdr = Await cmd.ExecuteReaderAsync
                            While sdr.Read
                                foundLKCampaignStageModels.Add(ReadLookup(sdr))
                            End While
                        End Using

                        ' ModelList is set only after every row has been read. On an error it
                        ' keeps its initial value and Success is False.
                        reply.ModelList = foundLKCampaignStageModels

                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    End Try
                End With
            End Using
        End Using

        Return reply

    End Function

    Public Async Function CampaignStageLookupItemAsync(CampaignStage As Guid) As Task(Of ServerLKModelReplyContext(Of LKCampaignStageModel))

        Dim reply As New ServerLKModelReplyContext(Of LKCampaignStageModel)

        ' The table name is chosen inline here, but it must match what LookupSQL produces for the
        ' same UseMasterDatabase setting.
        Dim localTableName = If(Me.UseMasterDatabase, "tblCampaignStageMaster", "tblCampaignStage")
        Dim foundLookup = Await CampaignStageLookupAsync($"{localTableName}.CampaignStage = '{CampaignStage}'")
        If foundLookup.Success Then
            ' FirstOrDefault returns Nothing when no row matches or the only match is
            ' soft-deleted, so a successful reply can still carry no model.
            reply.Model = foundLookup.ModelList.FirstOrDefault
        Else
            reply.SetError(foundLookup.ErrorContext, "")
        End If
        Return reply

    End Function

    ''' <summary>
    ''' Filters on the parent campaign key. The result is ordered like any other lookup, by the base
    ''' sort order or else by description.
    ''' </summary>
    Public Async Function CampaignStageLookupByCampaignAsync(Campaign As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCampaignStageModel))

        Dim localTableName = If(Me.UseMasterDatabase, "tblCampaignStageMaster", "tblCampaignStage")
        Return Await CampaignStageLookupAsync($"{localTableName}.Campaign = '{Campaign}'")

    End Function

    Public Async Function GetCampaignStageModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CampaignStageModel))

        ' Booleans format as "True" or "False". The defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context. The method touches no UI state after the await.
        Return Await GetModelListAsync(Of CampaignStageModel)("CampaignStage/GetCampaignStageModelList", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetCampaignStageModelAsync(CampaignStage As Guid) As Task(Of ServerModelReplyContext(Of CampaignStageModel))

        ' The Guid is formatted in its default hyphenated form in the query string.
        Dim parameters As String = $"CampaignStage={CampaignStage}"
        Return Await GetModelAsync(Of CampaignStageModel)("CampaignStage", parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetCampaignStageModelListByCampaignAsync(Campaign As Guid) As Task(Of ServerModelListReplyContext(Of CampaignStageModel))

        Dim parameters As String = $"Campaign={Campaign}"
        Return Await GetModelListAsync(Of CampaignStageModel)("CampaignStage/GetCampaignStageModelListByCampaign", parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only on success. A model that failed to save keeps its change
    ''' tracking, so a retry sends it again.
    ''' </summary>
    Public Async Function UpdateCampaignStageModelAsync(CampaignStageModel As CampaignStageModel) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext

        reply = Await UpdateModelAsync(Of CampaignStageModel)("CampaignStage", CampaignStageModel).ConfigureAwait(False)
        If reply.Success Then
            CampaignStageModel.AcceptAllChanges()
        End If
        Return reply

    End Function

    Public Async Function UpdateCampaignStageModelListAsync(CampaignStageModels As List(Of CampaignStageModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a new reply without calling the service. A non-empty list whose
        ' models have no changes still makes the call, with an empty list.
        If CampaignStageModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, and only those have their change
            ' state reset afterward.
            Dim foundModels = CampaignStageModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of CampaignStageModel)("CampaignStage", foundModels).ConfigureAwait(False)
            If reply.Success Then
                For Each CampaignStageModel In foundModels
                    CampaignStageModel.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Paging, the customer and owner filters, and the split mode are all handled by the inherited
    ''' GetToSyncAsync. Its results can then be written locally through
    ''' UpdateCampaignStageListToSyncAsync with RecordInSync set to True.
    ''' </summary>
    Public Async Function GetCampaignStageToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CampaignStageModel))

        Return Await GetToSyncAsync(Of CampaignStageModel)("CampaignStage", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

End Class
