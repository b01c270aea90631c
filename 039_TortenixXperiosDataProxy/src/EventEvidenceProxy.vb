' Keeps a local SQLite table of event evidence in step with a remote service, and reads that table
' back as lookup models. Each local method picks its table per call from UseMasterDatabase, either
' tblEventEvidence or tblEventEvidenceMaster, so one instance always works on one table.
' ValidateLocalTable creates or rebuilds that table, and the other local methods need it to exist
' first. Local writes run in one SQLite transaction per call, and RecordInSync decides whether a
' change is stamped as synced or left pending. The remaining methods build query strings and pass
' them to the base proxy's generic remote calls.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class EventEvidenceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags or key here, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values TortenixBaseProxy gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the API key that the inherited remote calls use. UseUnauthorisedAPIService defaults
    ''' to True in this overload but to False in the overload below.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so remote calls depend on whatever key the base proxy already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject True means the table already matched the expected version and was left alone.
    ''' False means it was created or rebuilt. A failed reply carries the error from whichever step
    ''' stopped.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim lResponse = New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using Connection As New DatabaseConnection

            ' This is the schema version the code expects. Raising it forces every existing local
            ' table to be dropped and recreated the next time this method runs.
            Dim ObjectVersionNo As Integer = 1
            ' If the stored version can't be read, the method returns before it checks for or
            ' touches the table.
            Dim vr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Connection.Connection)
            If vr.Success = False Then
                lResponse = vr.AsServerObjectReplyContext(False)
                Return lResponse
            End If
            ' A failed existence check is returned unchanged, so the caller gets that reply's own
            ' error context.
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Connection.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Worked example: stored version 0 and the table exists, so the table is dropped and
            ' recreated. Stored version 1 and the table exists, so nothing runs and True is
            ' returned. If the table is missing, it is created whatever version is stored.
            If vr.ReplyObject <> ObjectVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' The drop only runs when the table is present, because a plain DROP TABLE in
                    ' SQLite fails on a missing table.
                    Dim sr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Connection.Connection)
                    If sr.Success = False Then
                        lResponse.Success = False
                        lResponse.ErrorContext = sr.ErrorContext
                        Return lResponse
                    End If
                End If

                ' The create statements run in list order, outside any transaction. If one fails,
                ' the method returns at once and the statements before it stay applied.
                Dim ControllerCreateSQL As List(Of String) = EventEvidenceModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In ControllerCreateSQL
                    Dim cr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, Connection.Connection)
                    If cr.Success = False Then
                        lResponse.Success = False
                        lResponse.ErrorContext = cr.ErrorContext
                        Return lResponse
                    End If
                Next
                ' Tells the caller the table was just built, so any rows a dropped table held are
                ' gone.
                lResponse.ReplyObject = False
            End If

        End Using

        Return lResponse

    End Function

    ''' <summary>
    ''' Maps the current reader row by column name. The two key columns are stored as text and
    ''' parsed back into Guids. The other five columns are assigned from the raw reader values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventEvidenceModel

        Return New LKEventEvidenceModel With {
            .EventEvidence = Guid.Parse(sdr("EventEvidence")),
            .EventDelegate = Guid.Parse(sdr("EventDelegate")),
            .EventEvidenceDsc = sdr("EventEvidenceDsc"),
            .MediaType = sdr("MediaType"),
            .FileExtension = sdr("FileExtension"),
            .LinkURL = sdr("LinkURL"),
            .DateEvidenceProvided = sdr("DateEvidenceProvided")
        }

    End Function

    ''' <summary>
    ''' Returns only the bare select. EventEvidenceLookupAsync adds the where clause and the sort
    ''' order.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Return("Select * from " & TableName & "")

    End Function

    ''' <summary>
    ''' Wraps one model in a list, so a single record gets the same transaction, upsert and error
    ''' handling as a batch.
    ''' </summary>
    Public Async Function UpdateEventEvidenceToSyncAsync(RecordInSync As Boolean, EventEvidenceModel As EventEvidenceModel) As Task(Of ServerReplyContext)

        Return Await UpdateEventEvidenceListToSyncAsync(RecordInSync, New List(Of EventEvidenceModel) From {EventEvidenceModel})

    End Function

    ''' <summary>
    ''' Upserts each model by its EventEvidence key: if a row exists it is updated, otherwise one is
    ''' inserted. Nothing is committed unless every model succeeds. An empty list runs no commands
    ''' and returns the new reply unchanged.
    ''' </summary>
    Public Async Function UpdateEventEvidenceListToSyncAsync(RecordInSync As Boolean, EventEvidenceModels As List(Of EventEvidenceModel)) As Task(Of ServerReplyContext)

        Dim lResponse As New ServerReplyContext
        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using Connection As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, so the write lock is
            ' taken at the first write rather than at begin.
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Each iteration
                ' clears and re-adds the parameters so values from the previous model don't carry
                ' over.
                Dim CheckCommand As New SqliteCommand("Select [EventEvidence] from " & TableName & " where EventEvidence = @EventEvidence", Connection.Connection, Transaction)
                CheckCommand.CommandType = CommandType.Text
                Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [EventEvidence] = @EventEvidence,[EventDelegate] = @EventDelegate,[EventEvidenceDsc] = @EventEvidenceDsc,[MediaType] = @MediaType,[FileExtension] = @FileExtension,[LinkURL] = @LinkURL,[DateEvidenceProvided] = @DateEvidenceProvided,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventEvidence]= @EventEvidence", Connection.Connection, Transaction)
                UpdateCommand.CommandType = CommandType.Text
                Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([EventEvidence],[EventDelegate],[EventEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventEvidence,@EventDelegate,@EventEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, Transaction)
                InsertCommand.CommandType = CommandType.Text
                Try
                    For Each EventEvidenceModel In EventEvidenceModels
                        Dim exists As Boolean = False

                        'check Exists
                        CheckCommand.Parameters.Clear()
                        ' The key is bound as the Guid's text form, which is the form ReadLookup
                        ' parses back.
                        CheckCommand.Parameters.AddWithValue("@EventEvidence", EventEvidenceModel.EventEvidence.ToString())
                        Try
                            Using sdr As SqliteDataReader = Await CheckCommand.ExecuteReaderAsync()
                                ' Any returned row sets exists. The loop drains the reader so it
                                ' is closed before the update or insert runs on the same
                                ' connection.
                                Do While sdr.Read()
                                    exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            lResponse.Success = False
                            lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                            Return lResponse
                        End Try

                        ' The update leaves RecordDeleted as it was, so a soft-deleted row stays
                        ' hidden after an update. Only a new insert sets the flag to 0.
                        If exists Then
                            'Update the Record
                            UpdateCommand.Parameters.Clear()
                            Try
                                UpdateCommand.Parameters.AddWithValue("@EventEvidence", EventEvidenceModel.EventEvidence.ToString())
                                UpdateCommand.Parameters.AddWithValue("@EventDelegate", EventEvidenceModel.EventDelegate.ToString())
                                UpdateCommand.Parameters.AddWithValue("@EventEvidenceDsc", EventEvidenceModel.EventEvidenceDsc)
                                UpdateCommand.Parameters.AddWithValue("@MediaType", EventEvidenceModel.MediaType)
                                UpdateCommand.Parameters.AddWithValue("@FileExtension", EventEvidenceModel.FileExtension)
                                UpdateCommand.Parameters.AddWithValue("@LinkURL", EventEvidenceModel.LinkURL)
                                ' The model's date is converted with ToLocalTime and stored as
                                ' text in yyyy-MM-dd HH:mm:ss.fff form. In .NET, ToLocalTime
                                ' treats a date whose Kind is Unspecified as UTC.
                                UpdateCommand.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventEvidenceModel.DateEvidenceProvided.ToLocalTime()))
                                ' In sync: ModifiedDateTime is cleared and LastSyncDateTime is set
                                ' to now, so the row carries no pending change. Not in sync:
                                ' ModifiedDateTime is set to now to mark a local change, and the
                                ' model's own LastSyncDateTime is kept without any time-zone
                                ' conversion.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventEvidenceModel.LastSyncDateTime))
                                End If
                                Await UpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                lResponse.Success = False
                                lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return lResponse
                            End Try
                        Else
                            'Do the Insert
                            Try
                                ' Uses the same parameter and timestamp rules as the update, and
                                ' the insert SQL always sets RecordDeleted to 0.
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@EventEvidence", EventEvidenceModel.EventEvidence.ToString())
                                InsertCommand.Parameters.AddWithValue("@EventDelegate", EventEvidenceModel.EventDelegate.ToString())
                                InsertCommand.Parameters.AddWithValue("@EventEvidenceDsc", EventEvidenceModel.EventEvidenceDsc)
                                InsertCommand.Parameters.AddWithValue("@MediaType", EventEvidenceModel.MediaType)
                                InsertCommand.Parameters.AddWithValue("@FileExtension", EventEvidenceModel.FileExtension)
                                InsertCommand.Parameters.AddWithValue("@LinkURL", EventEvidenceModel.LinkURL)
                                InsertCommand.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventEvidenceModel.DateEvidenceProvided.ToLocalTime()))
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventEvidenceModel.LastSyncDateTime))
                                End If
                                Await InsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                lResponse.Success = False
                                lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                ' As with the check, returning skips Commit, so rows already
                                ' written in this batch are rolled back.
                                Return lResponse
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures that occur outside the per-command handlers and records the
                    ' connection string instead of a command dump.
                    lResponse.Success = False
                    lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lResponse.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                    Return lResponse
                End Try

                ' Reached only after every model in the list has succeeded.
                Transaction.Commit()
            End Using
        End Using
        Return lResponse

    End Function

    ''' <summary>
    ''' In sync, the row is removed outright. Not in sync, RecordDeleted is set to 1, so the row
    ''' stays in the table but lookups no longer return it.
    ''' </summary>
    Public Async Function DeleteEventEvidenceToSyncAsync(RecordInSync As Boolean, EventEvidence As Guid) As Task(Of ServerReplyContext)

        Dim lResponse As New ServerReplyContext
        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Using Connection As New DatabaseConnection
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Deletes by the Guid's text key, matching how rows are written.
                    Using Command As New SqliteCommand("Delete from " & TableName & " where [EventEvidence] = @EventEvidence", Connection.Connection, Transaction)
                        Command.CommandType = CommandType.Text
                        Try
                            Command.Parameters.AddWithValue("@EventEvidence", EventEvidence.ToString())
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lResponse.Success = False
                            lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    ' Keeps the row and sets only the flag. Lookups filter it out through
                    ' RecordDeleted = 0.
                    Using Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventEvidence] = @EventEvidence", Connection.Connection, Transaction)
                        Command.CommandType = CommandType.Text
                        Try
                            Command.Parameters.AddWithValue("@EventEvidence", EventEvidence.ToString())
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lResponse.Success = False
                            lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using
        Return lResponse

    End Function

    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as DeleteEventEvidenceToSyncAsync, but to
    ''' many keys in one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteEventEvidenceListToSyncAsync(RecordInSync As Boolean, syncEventEvidenceGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim lResponse As New ServerReplyContext
        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list for the IN clause. For example, two ids give
        ' 'id1','id2', with a comma only between entries.
        Dim InValues As String = ""
        For Each id In syncEventEvidenceGuids
            If InValues <> "" Then
                InValues &= ","
            End If
            InValues &= "'" & id.ToString() & "'"
        Next

        Using Connection As New DatabaseConnection
            Using Transaction As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using Command As New SqliteCommand("Delete from " & TableName & " where [EventEvidence] In (" & InValues & ")", Connection.Connection, Transaction)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lResponse.Success = False
                            lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    Using Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventEvidence] In (" & InValues & ")", Connection.Connection, Transaction)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lResponse.Success = False
                            lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using
        Return lResponse

    End Function

    ''' <summary>
    ''' Returns every row that matches the optional raw SQL predicate and is not soft-deleted. The
    ''' predicate is inserted verbatim, so callers qualify columns with the table name, as the
    ''' methods below do.
    ''' </summary>
    Public Async Function EventEvidenceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEventEvidenceModel))

        Dim lResponse As New ServerLKModelListReplyContext(Of LKEventEvidenceModel)
        Dim ModelList As New List(Of LKEventEvidenceModel)
        Dim TableName As String = "tblEventEvidence"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Dim SQL As String = ""

        ' Uses the base proxy's sort order when it gives one. An empty string falls back to
        ' ordering by EventDelegate.
        Dim SortOrderSQL As String = GetLookupListSortOrder()
        If SortOrderSQL = "" Then
            SortOrderSQL = "order by " & TableName & ".EventDelegate"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrderSQL
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
            ' filter. For example, "a or b" becomes where (a or b) and ...RecordDeleted = 0.
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrderSQL
        End If

        Using Connection As New DatabaseConnection
            Using Command As New SqliteCommand(SQL, Connection.Connection)
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync
                        Do While sdr.Read
                            ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is assigned only on success. An error reply returns before this
                    ' line, leaving ModelList at its default.
                    lResponse.ModelList = ModelList

                Catch ex As Exception
                    lResponse.Success = False
                    lResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    Return lResponse
                End Try
            End Using
        End Using
        Return lResponse

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate, so soft-deleted rows are excluded here too.
    ''' </summary>
    Public Async Function EventEvidenceLookupItemAsync(EventEvidence As Guid) As Task(Of ServerLKModelReplyContext(Of LKEventEvidenceModel))

        Dim lResponse As New ServerLKModelReplyContext(Of LKEventEvidenceModel)
        Dim lookupResponse As ServerLKModelListReplyContext(Of LKEventEvidenceModel)
        ' The table name is worked out again here only to qualify the column in the predicate.
        Dim TableName As String = If(Me.UseMasterDatabase = True, "tblEventEvidenceMaster", "tblEventEvidence")

        lookupResponse = Await EventEvidenceLookupAsync(String.Format(TableName & ".EventEvidence = '{0}'", EventEvidence))
        If lookupResponse.Success Then
            ' FirstOrDefault returns Nothing when no undeleted row matches, while the reply still
            ' counts as successful.
            lResponse.Model = lookupResponse.ModelList.FirstOrDefault()
        Else
            lResponse.SetError(lookupResponse.ErrorContext)
        End If

        Return lResponse

    End Function

    ''' <summary>
    ''' Returns the list lookup's reply as it is, including its success state and error context.
    ''' </summary>
    Public Async Function EventEvidenceLookupByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventEvidenceModel))

        Dim lResponse As ServerLKModelListReplyContext(Of LKEventEvidenceModel)


        Dim TableName As String = If(Me.UseMasterDatabase = True, "tblEventEvidenceMaster", "tblEventEvidence")

        lResponse = Await EventEvidenceLookupAsync(String.Format("{0}.EventDelegate = '{1}'", TableName, EventDelegate))

        Return lResponse

    End Function

    ''' <summary>
    ''' Paging is passed as query parameters. With the defaults, the string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetEventEvidenceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))

        Dim Parms As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of EventEvidenceModel)("EventEvidence/GetEventEvidenceModelList", Parms).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Asks the remote service for one model by key and does not read the local table.
    ''' </summary>
    Public Async Function GetEventEvidenceModelAsync(EventEvidence As Guid) As Task(Of ServerModelReplyContext(Of EventEvidenceModel))

        Dim Parms As String = String.Format("EventEvidence={0}", EventEvidence)
        Return Await GetModelAsync(Of EventEvidenceModel)("EventEvidence", Parms).ConfigureAwait(False)

    End Function

    Public Async Function GetEventEvidenceModelListByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))

        Dim Parms As String = String.Format("EventDelegate={0}", EventDelegate)
        Return Await GetModelListAsync(Of EventEvidenceModel)("EventEvidence/GetEventEvidenceModelListByEventDelegate", Parms).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed save keeps the model's
    ''' change tracking for a retry.
    ''' </summary>
    Public Async Function UpdateEventEvidenceModelAsync(EventEvidenceModel As EventEvidenceModel) As Task(Of ServerReplyContext)

        Dim lResponse As ServerReplyContext = Await UpdateModelAsync(Of EventEvidenceModel)("EventEvidence", EventEvidenceModel).ConfigureAwait(False)
        If lResponse.Success Then
            EventEvidenceModel.AcceptAllChanges
        End If
        Return lResponse

    End Function

    Public Async Function UpdateEventEvidenceModelListAsync(EventEvidenceModels As List(Of EventEvidenceModel)) As Task(Of ServerReplyContext)

        ' An empty input list makes no remote call and returns a new reply.
        If EventEvidenceModels.Count > 0 Then
            ' Sends only added, modified or deleted models. If none qualify, the remote call still
            ' runs with an empty list.
            Dim UpdateModels As List(Of EventEvidenceModel) = EventEvidenceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Response As ServerReplyContext = Await UpdateModelListAsync(Of EventEvidenceModel)("EventEvidence", UpdateModels).ConfigureAwait(False)
            ' Only the models that were sent have their changes accepted, and only when the whole
            ' batch succeeds.
            If Response.Success Then
                For Each EventEvidenceModel In UpdateModels
                    EventEvidenceModel.AcceptAllChanges()
                Next
            End If
            Return Response
        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the base proxy's
    ''' generic sync fetch for the EventEvidence endpoint.
    ''' </summary>
    Public Async Function GetEventEvidenceToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of EventEvidenceModel))

        Return Await GetToSyncAsync(Of EventEvidenceModel)("EventEvidence", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function
End Class
