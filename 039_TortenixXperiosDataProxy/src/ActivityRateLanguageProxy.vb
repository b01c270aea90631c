' Keeps a local SQLite copy of activity-rate language rows and passes the remaining calls to the
' server through helpers inherited from TortenixBaseProxy. Each local method works out its own
' table name: tblActivityRateLanguage, or tblActivityRateLanguageMaster when UseMasterDatabase is
' set. ValidateLocalTable creates or rebuilds that table, and the sync, delete and lookup methods
' expect it to exist. The sync methods upsert rows inside one transaction and flag each row either
' as in step with the server or as a local change. Lookups return rows not marked deleted as LK
' models, while the Get and Update methods forward query strings or models to server routes.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection
''' <summary>
''' The constructors fill UseMasterDatabase, UseUnauthorisedAPIService and APIKey, which come from
''' TortenixBaseProxy. Every other method reads these settings.
''' </summary>
Public Class ActivityRateLanguageProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves every setting at the base-class default.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' With an API key, UseUnauthorisedAPIService defaults to True. Without a key (the next
    ''' constructor) it defaults to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets the database choice and service mode without setting an API key.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#Region "Initialise"
    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version. It is False when
    ''' the table had to be created or rebuilt. Example: a stored version of 0, or no table at all,
    ''' leads to a drop if the table exists, then a create, and ReplyObject becomes False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim lR As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Using Connection As New DatabaseConnection
            ' This is the schema version the code expects. Raising it makes every local copy be
            ' dropped and recreated the next time this method runs.
            Dim LocalVersion As Integer = 1
            Dim objectVersionNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Connection.Connection)
            If Not objectVersionNoReply.Success Then
                ' A failed version read is passed back as a Boolean reply holding False, so the
                ' caller sees the original error context.
                Return objectVersionNoReply.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim tableExistsReply = LocalDatabase.TableExists(TableName, Connection.Connection)
            ' A failure from the existence check is returned unchanged, because it is already a
            ' Boolean reply.
            If Not tableExistsReply.Success Then Return tableExistsReply
            ' The table is rebuilt when it is missing or when its stored version differs from
            ' LocalVersion.
            If objectVersionNoReply.ReplyObject <> LocalVersion OrElse Not tableExistsReply.ReplyObject Then
                If tableExistsReply.ReplyObject Then
                    ' Dropping the table discards every local row in it, including any not yet
                    ' sent to the server.
                    Dim executeReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Connection.Connection)
                    If Not executeReply.Success Then
                        lR.Success = executeReply.Success
                        lR.ErrorContext = executeReply.ErrorContext
                        Return lR
                    End If
                End If
                ' GetCreateSQLite returns a sequence of statements that run in order. The first
                ' one that fails stops the loop and its error is returned.
                Dim sql = ActivityRateLanguageModel.GetCreateSQLite(UseMasterDatabase)
                For Each cSQL As String In sql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cSQL, Connection.Connection)
                    If Not createReply.Success Then
                        lR.Success = createReply.Success
                        lR.ErrorContext = createReply.ErrorContext
                        Return lR
                    End If
                Next
                ' False tells the caller that the table is new and empty.
                lR.ReplyObject = False
            End If
        End Using

        Return lR
    End Function

#End Region

#Region "Lookup"
    ''' <summary>
    ''' Each key column holds GUID text and is parsed back with Guid.Parse, so a value that cannot
    ''' be parsed throws. The calling lookup catches that exception.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityRateLanguageModel
        Return New LKActivityRateLanguageModel With {
            .ActivityRateLanguage = Guid.Parse(sdr("ActivityRateLanguage")),
            .ActivityRate = Guid.Parse(sdr("ActivityRate")),
            .Language = Guid.Parse(sdr("Language")),
            .ActivityRateDsc = sdr("ActivityRateDsc")
        }

    End Function

    ''' <summary>
    ''' Returns the select with no where clause on purpose, because ActivityRateLanguageLookupAsync
    ''' appends its own where and order by.
    ''' </summary>
    Function LookupSQL() As String
        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

#End Region

    ''' <summary>
    ''' Runs on the server. The GUIDs go into the query string in their default hyphenated text
    ''' form.
    ''' </summary>
    Async Function SelectByActivityRateLanguageAsync(ActivityRate As Guid, LanguageID As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguage_SelectByActivityRateLanguageModel))
        Dim urlParameters As String = $"ActivityRate={ActivityRate}&LanguageID={LanguageID}"
        Return Await GetModelListAsync(Of ActivityRateLanguage_SelectByActivityRateLanguageModel)("ActivityRateLanguage/SelectByActivityRateLanguage", urlParameters).ConfigureAwait(False)
    End Function

#Region "Sync"

    ''' <summary>
    ''' Fetches one page of server rows for syncing. Offset and Take select the page, and the filter
    ''' arguments are forwarded as they are.
    ''' </summary>
    Public Async Function GetActivityRateLanguageToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityRateLanguageModel))
        Return Await GetToSyncAsync(Of ActivityRateLanguageModel)("ActivityRateLanguage", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so that it goes through the same transactional upsert as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateActivityRateLanguageToSyncAsync(RecordInSync As Boolean, ActivityRateLanguageModel As ActivityRateLanguageModel) As Task(Of ServerReplyContext)
        Dim xLst As New List(Of ActivityRateLanguageModel) From {ActivityRateLanguageModel}
        Return Await UpdateActivityRateLanguageListToSyncAsync(RecordInSync, xLst)
    End Function

    ''' <summary>
    ''' Upserts each model by key. It first looks for an existing row, then runs the update or the
    ''' insert. Which timestamp pattern a row gets depends on RecordInSync.
    ''' </summary>
    Public Async Function UpdateActivityRateLanguageListToSyncAsync(RecordInSync As Boolean, ActivityRateLanguageModels As List(Of ActivityRateLanguageModel)) As Task(Of ServerReplyContext)
        Dim lR As New ServerReplyContext
        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Using Connection As New DatabaseConnection()
            ' The whole batch shares one deferred transaction. An early Return disposes TX without
            ' committing it, which rolls back every row written so far.
            Using TX As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for each model. That is why each
                ' one clears its parameters before it is filled again.
                Using checkCMD As New SqliteCommand("Select [ActivityRateLanguage] from " & TableName & " where ActivityRateLanguage = @ActivityRateLanguage", Connection.Connection, TX)
                    checkCMD.CommandType = CommandType.Text
                    ' The update leaves RecordDeleted untouched, so a row already flagged as
                    ' deleted keeps that flag.
                    Using updateCMD As New SqliteCommand("Update " & TableName & " Set [ActivityRateLanguage] = @ActivityRateLanguage,[ActivityRate] = @ActivityRate,[Language] = @Language,[ActivityRateDsc] = @ActivityRateDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityRateLanguage]= @ActivityRateLanguage", Connection.Connection, TX)
                        updateCMD.CommandType = CommandType.Text
                        ' New rows always start with RecordDeleted = 0, so lookups can see them.
                        Using insertCMD As New SqliteCommand("Insert into " & TableName & "([ActivityRateLanguage],[ActivityRate],[Language],[ActivityRateDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityRateLanguage,@ActivityRate,@Language,@ActivityRateDsc,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, TX)
                            insertCMD.CommandType = CommandType.Text
                            Try
                                For Each m As ActivityRateLanguageModel In ActivityRateLanguageModels
                                    Dim Found As Boolean = False
                                    checkCMD.Parameters.Clear()
                                    ' Keys are stored as GUID text, so the lookup only matches
                                    ' when both sides use the same ToString format.
                                    checkCMD.Parameters.AddWithValue("@ActivityRateLanguage", m.ActivityRateLanguage.ToString)
                                    Try
                                        Using SDR As SqliteDataReader = Await checkCMD.ExecuteReaderAsync()
                                            ' Any returned row means the key already exists
                                            ' locally, so the model is updated rather than
                                            ' inserted.
                                            While SDR.Read()
                                                Found = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        lR.Success = False
                                        lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                        lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCMD)
                                        Return lR
                                    End Try


                                    If Found Then
                                        updateCMD.Parameters.Clear()
                                        Try
                                            updateCMD.Parameters.AddWithValue("@ActivityRateLanguage", m.ActivityRateLanguage.ToString)
                                            updateCMD.Parameters.AddWithValue("@ActivityRate", m.ActivityRate.ToString)
                                            updateCMD.Parameters.AddWithValue("@Language", m.Language.ToString)
                                            updateCMD.Parameters.AddWithValue("@ActivityRateDsc", m.ActivityRateDsc)
                                            ' Data that came from the server is marked in sync:
                                            ' ModifiedDateTime is NULL and LastSyncDateTime is the
                                            ' current local time.
                                            If RecordInSync Then
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are written as text with millisecond
                                                ' precision in the yyyy-MM-dd HH:mm:ss.fff format,
                                                ' using local time.
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                ' A local change stamps ModifiedDateTime with the
                                                ' current time and keeps the model's own
                                                ' LastSyncDateTime, so the row reads as changed
                                                ' since its last sync.
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await updateCMD.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            lR.Success = False
                                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                            Return lR
                                        End Try
                                    Else
                                        ' The insert uses the same parameter pattern as the
                                        ' update, so the two branches must be kept matching when a
                                        ' column is added.
                                        Try
                                            insertCMD.Parameters.Clear()
                                            insertCMD.Parameters.AddWithValue("@ActivityRateLanguage", m.ActivityRateLanguage.ToString)
                                            insertCMD.Parameters.AddWithValue("@ActivityRate", m.ActivityRate.ToString)
                                            insertCMD.Parameters.AddWithValue("@Language", m.Language.ToString)
                                            insertCMD.Parameters.AddWithValue("@ActivityRateDsc", m.ActivityRateDsc)
                                            If RecordInSync Then
                                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await insertCMD.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            lR.Success = False
                                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                                            Return lR
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' Errors raised outside the per-command handlers report the
                                ' connection string instead of the command text.
                                lR.Success = False
                                lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                lR.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                                Return lR
                            End Try
                        End Using
                    End Using
                End Using
                ' The commit is reached only after every model has been written without error.
                TX.Commit()
            End Using
        End Using
        Return lR
    End Function

#Region "Delete"
    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, which hides it from the lookups because they filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteActivityRateLanguageToSyncAsync(RecordInSync As Boolean, ActivityRateLanguage As Guid) As Task(Of ServerReplyContext)
        Dim lR As New ServerReplyContext
        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Using Connection As New DatabaseConnection()
            Using TX As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using Command As New SqliteCommand("Delete from " & TableName & " where [ActivityRateLanguage] = @ActivityRateLanguage", Connection.Connection, TX)
                        Command.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text so that it matches the stored format.
                            Command.Parameters.AddWithValue("@ActivityRateLanguage", ActivityRateLanguage.ToString)
                            Await Command.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lR.Success = False
                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    ' The soft delete keeps the row so that the deletion can be reported to the
                    ' server later.
                    Using Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityRateLanguage] = @ActivityRateLanguage", Connection.Connection, TX)
                        Command.CommandType = CommandType.Text
                        Try
                            Command.Parameters.AddWithValue("@ActivityRateLanguage", ActivityRateLanguage.ToString)
                            Await Command.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lR.Success = False
                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If
                TX.Commit()
            End Using
        End Using
        Return lR
    End Function

    ''' <summary>
    ''' Removes or flags several rows with a single IN statement inside one transaction, using the
    ''' same RecordInSync rule as the single-key version.
    ''' </summary>
    Public Async Function DeleteActivityRateLanguageListToSyncAsync(RecordInSync As Boolean, syncActivityRateLanguageGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lR As New ServerReplyContext
        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds a quoted, comma-separated key list. Example: two GUIDs a and b become 'a','b',
        ' which then goes inside In (...).
        Dim ActivityRateLanguageList As String = ""
        For Each ActivityRateLanguageGuid In syncActivityRateLanguageGuids
            If ActivityRateLanguageList <> "" Then ActivityRateLanguageList &= ","
            ActivityRateLanguageList &= "'" & ActivityRateLanguageGuid.ToString() & "'"
        Next

        Using Connection As New DatabaseConnection()
            Using TX As SqliteTransaction = Connection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The key list is placed into the SQL text itself, not bound as parameters.
                    Using Command As New SqliteCommand("Delete from " & TableName & " where [ActivityRateLanguage] In (" & ActivityRateLanguageList & ")", Connection.Connection, TX)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lR.Success = False
                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                Else
                    ' Flags every listed row as deleted in a single update.
                    Using Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityRateLanguage] In (" & ActivityRateLanguageList & ")", Connection.Connection, TX)
                        Command.CommandType = CommandType.Text
                        Try
                            Await Command.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lR.Success = False
                            lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        End Try
                    End Using
                End If
                TX.Commit()
            End Using
        End Using
        Return lR
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Predicate is raw SQL text, and a filter on RecordDeleted = 0 is always added to it. With an
    ''' empty predicate and no configured sort order, the query becomes Select * from
    ''' tblActivityRateLanguage where tblActivityRateLanguage.RecordDeleted = 0 order by
    ''' tblActivityRateLanguage.ActivityRate.
    ''' </summary>
    Public Async Function ActivityRateLanguageLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityRateLanguageModel))
        Dim lR As New ServerLKModelListReplyContext(Of LKActivityRateLanguageModel)
        Dim xLst As New List(Of LKActivityRateLanguageModel)
        Dim TableName As String = "tblActivityRateLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Dim sql As String = ""
        Dim OrderBy As String = GetLookupListSortOrder()
        ' The order falls back to ActivityRate only when GetLookupListSortOrder returns an empty
        ' string.
        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".ActivityRate"
        End If
        sql = LookupSQL()

        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
            ' filter.
            sql &= " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using Connection As New DatabaseConnection
            Using Command As New SqliteCommand(sql, Connection.Connection)
                Try
                    Command.CommandType = CommandType.Text
                    ' Each row is turned into a model by ReadLookup, so a parse failure on any row
                    ' lands in the catch below.
                    Using SDR As SqliteDataReader = Await Command.ExecuteReaderAsync
                        While SDR.Read
                            xLst.Add(ActivityRateLanguageProxy.ReadLookup(SDR))
                        End While
                    End Using
                Catch ex As Exception
                    lR.Success = False
                    lR.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    lR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    ' On failure the reply carries only the error, and ModelList is not filled.
                    Return lR
                End Try
            End Using
        End Using
        ' On success ModelList is set even when no rows matched, in which case it is an empty
        ' list.
        lR.ModelList = xLst
        Return lR
    End Function

    ''' <summary>
    ''' Builds a key predicate and takes the first match. A key that is missing or flagged as
    ''' deleted gives a Model of Nothing without an error.
    ''' </summary>
    Public Async Function ActivityRateLanguageLookupItemAsync(ActivityRateLanguage As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityRateLanguageModel))
        Dim lR As New ServerLKModelReplyContext(Of LKActivityRateLanguageModel)
        ' The table name must be the same one the lookup queries, because the predicate qualifies
        ' the column with it.
        Dim TableName As String = If(UseMasterDatabase, "tblActivityRateLanguageMaster", "tblActivityRateLanguage")
        Dim reply = Await ActivityRateLanguageLookupAsync(String.Format(TableName & ".ActivityRateLanguage = '{0}'", ActivityRateLanguage))
        If reply.Success Then
            lR.Model = reply.ModelList.FirstOrDefault
        Else
            ' Copies the lookup's error context into this reply.
            lR.SetError(reply.ErrorContext, "")
        End If
        Return lR
    End Function


    ''' <summary>
    ''' Returns the visible rows whose ActivityRate column equals the given GUID text.
    ''' </summary>
    Public Async Function ActivityRateLanguageLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateLanguageModel))
        Dim TableName As String = If(UseMasterDatabase, "tblActivityRateLanguageMaster", "tblActivityRateLanguage")
        Return Await ActivityRateLanguageLookupAsync(String.Format("{0}.ActivityRate = '{1}'", TableName, ActivityRate))
    End Function


    ''' <summary>
    ''' Returns the visible rows whose Language column equals the given GUID text.
    ''' </summary>
    Public Async Function ActivityRateLanguageLookupByLanguageAsync(Language As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateLanguageModel))
        Dim TableName As String = If(UseMasterDatabase, "tblActivityRateLanguageMaster", "tblActivityRateLanguage")
        Return Await ActivityRateLanguageLookupAsync(String.Format("{0}.Language = '{1}'", TableName, Language))
    End Function


    ''' <summary>
    ''' Server-side paging. By default it returns the first 10000 rows and leaves out archived ones.
    ''' </summary>
    Public Async Function GetActivityRateLanguageModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguageModel))
        Dim urlParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ActivityRateLanguageModel)("ActivityRateLanguage/GetActivityRateLanguageModelList", urlParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single model by key from the ActivityRateLanguage route.
    ''' </summary>
    Public Async Function GetActivityRateLanguageModelAsync(ActivityRateLanguage As Guid) As Task(Of ServerModelReplyContext(Of ActivityRateLanguageModel))
        Dim urlParameters As String = $"ActivityRateLanguage={ActivityRateLanguage}"
        Return Await GetModelAsync(Of ActivityRateLanguageModel)("ActivityRateLanguage", urlParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side filter on ActivityRate.
    ''' </summary>
    Public Async Function GetActivityRateLanguageModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguageModel))
        Dim urlParameters As String = $"ActivityRate={ActivityRate}"
        Return Await GetModelListAsync(Of ActivityRateLanguageModel)("ActivityRateLanguage/GetActivityRateLanguageModelListByActivityRate", urlParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side filter on Language.
    ''' </summary>
    Public Async Function GetActivityRateLanguageModelListByLanguageAsync(Language As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguageModel))
        Dim urlParameters As String = $"Language={Language}"
        Return Await GetModelListAsync(Of ActivityRateLanguageModel)("ActivityRateLanguage/GetActivityRateLanguageModelListByLanguage", urlParameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Change tracking is cleared only after the server accepts the model, so a failed update keeps
    ''' the model flagged for a retry.
    ''' </summary>
    Public Async Function UpdateActivityRateLanguageModelAsync(ActivityRateLanguageModel As ActivityRateLanguageModel) As Task(Of ServerReplyContext)
        Dim reply = Await UpdateModelAsync("ActivityRateLanguage", ActivityRateLanguageModel).ConfigureAwait(False)
        If reply.Success Then ActivityRateLanguageModel.AcceptAllChanges()
        Return reply
    End Function

    Public Async Function UpdateActivityRateLanguageModelListAsync(ActivityRateLanguageModels As List(Of ActivityRateLanguageModel)) As Task(Of ServerReplyContext)
        If ActivityRateLanguageModels.Count > 0 Then
            ' Only models that were added, modified or deleted are sent. If every model is
            ' unchanged, the call still goes out with an empty list.
            Dim xList = (From m In ActivityRateLanguageModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply = Await UpdateModelListAsync("ActivityRateLanguage", xList).ConfigureAwait(False)
            If reply.Success Then
                ' Every model that was sent has its changes accepted once the server reply
                ' succeeds.
                For Each m In xList
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            ' An empty input list returns a new reply without calling the server.
            Return New ServerReplyContext()
        End If
    End Function

End Class
