' Keeps a local SQLite table of audition evidence records in step with a remote service, and
' passes reads and writes for the same records on to that service. Every local method picks its
' table name the same way, tblAuditionEvidence or tblAuditionEvidenceMaster when UseMasterDatabase
' is set, so all calls on one instance work on one table. ValidateLocalTable rebuilds that table
' when its version or existence is off, the sync update and delete methods write inside one
' transaction per call, and the lookups build on LookupSQL, hide soft-deleted rows and map each
' row through ReadLookup. The remaining async methods hand a route and query text to base-class
' helpers and return their reply, calling AcceptAllChanges on sent models after a successful
' update. Caught failures come back as a reply with Success False and an ErrorContext.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService, APIKey, GetLookupListSortOrder and the remote Get,
''' Update and sync helpers used below are not declared here and come from TortenixBaseProxy.
''' </summary>
Public Class AuditionEvidenceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing itself, so every base-class setting keeps whatever value the base class gives
    ''' it.
    ''' </summary>
    Public Sub New()


    End Sub


    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
    ''' New("key") and New(False) differ in which API service they select even though neither passes
    ''' that flag.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Leaves APIKey as the base class sets it; only the database choice and the API service flag
    ''' are assigned.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


    ''' <summary>
    ''' ReplyObject is True when the table already existed at the expected version and False when it
    ''' had to be created or rebuilt. For example, a stored version of 0 with the table present
    ''' gives drop, create, False; version 1 with the table present gives no change, True; version 1
    ''' with no table gives create only, False. Any failure sets Success False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' Any stored version number other than this one makes the table be dropped and recreated
        ' below.
        Dim tblVersion As Integer = 1

        Dim rvalue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tblName As String = "tblAuditionEvidence"

        ' The same suffix rule appears in every method, so local reads and writes always agree on
        ' the table.
        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        Using conn As New DatabaseConnection
            Dim verNum = LocalDatabase.GetLocalObjectVersionNo(tblName, conn.Connection)

            ' A failed version read stops here, before the existence check, and comes back as a
            ' Boolean reply carrying False.
            If verNum.Success = False Then
                rvalue = verNum.AsServerObjectReplyContext(False)
                Return rvalue
            End If

            Dim blTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tblName, conn.Connection)
            ' This reply already has the right type, so it is returned as it stands.
            If blTableExists.Success = False Then Return blTableExists

            ' Either a version mismatch or a missing table leads to creation; only a present table
            ' at the expected version skips it.
            If verNum.ReplyObject <> tblVersion OrElse blTableExists.ReplyObject = False Then
                ' Dropping is only attempted when the table exists, so a first run goes straight
                ' to creation.
                If blTableExists.ReplyObject = True Then

                    Dim replyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tblName}", conn.Connection)
                    If replyContext.Success = False Then
                        rvalue.Success = False
                        rvalue.ErrorContext = replyContext.ErrorContext
                        Return rvalue
                    End If

                End If

                'Local table needs creating
                Dim createSQL = AuditionEvidenceModel.GetCreateSQLite(UseMasterDatabase)

                ' The create statements run one by one in the order GetCreateSQLite returns them,
                ' and the first failure stops the loop and returns its error.
                For Each sql In createSQL
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
                    If createReply.Success = False Then
                        rvalue.Success = False
                        rvalue.ErrorContext = createReply.ErrorContext
                        Return rvalue
                    End If
                Next

                ' Tells the caller the table is freshly created, as opposed to an existing one
                ' being kept.
                rvalue.ReplyObject = False
            End If
        End Using

        Return rvalue
    End Function


    ''' <summary>
    ''' Reads seven named columns from the reader's current row, so the query behind it must return
    ''' them, as LookupSQL's Select * does. The two key columns are held as text and parsed back
    ''' into GUIDs; text that is not a GUID makes Guid.Parse throw, which the lookup method's catch
    ''' turns into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionEvidenceModel
        Dim lk As LKAuditionEvidenceModel

        lk = New LKAuditionEvidenceModel With {.AuditionEvidence = Guid.Parse(sdr.Item("AuditionEvidence")), .AuditionApplicant = Guid.Parse(sdr.Item("AuditionApplicant")), .AuditionEvidenceDsc = sdr.Item("AuditionEvidenceDsc"), .MediaType = sdr.Item("MediaType"), .FileExtension = sdr.Item("FileExtension"), .LinkURL = sdr.Item("LinkURL"), .DateEvidenceProvided = sdr.Item("DateEvidenceProvided")}

        Return lk
    End Function


    ''' <summary>
    ''' Returns only the bare select with no filter or ordering; AuditionEvidenceLookupAsync appends
    ''' both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sLookupSQL As String
        Dim tblName As String = "tblAuditionEvidence"

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        sLookupSQL = $"Select * from {tblName}"

        Return sLookupSQL
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list, so it gets exactly the same upsert and
    ''' transaction handling as the list version.
    ''' </summary>
    Public Async Function UpdateAuditionEvidenceToSyncAsync(RecordInSync As Boolean, AuditionEvidenceModel As AuditionEvidenceModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionEvidenceListToSyncAsync(RecordInSync, New List(Of AuditionEvidenceModel) From {AuditionEvidenceModel})
    End Function


    ''' <summary>
    ''' Upserts each model: a select by key decides between update and insert. RecordInSync True
    ''' writes ModifiedDateTime as null and LastSyncDateTime as now, marking the row as matching the
    ''' server; False stamps ModifiedDateTime as now and keeps the model's own LastSyncDateTime,
    ''' marking a local change. Any failure returns before Commit, and disposing an uncommitted
    ''' Microsoft.Data.Sqlite transaction rolls it back, so the models already written in this call
    ''' are not kept.
    ''' </summary>
    Public Async Function UpdateAuditionEvidenceListToSyncAsync(RecordInSync As Boolean, AuditionEvidenceModels As List(Of AuditionEvidenceModel)) As Task(Of ServerReplyContext)
        Dim rvalue As New ServerReplyContext()
        Dim tblName As String = "tblAuditionEvidence"
        Dim recExists As Boolean

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        Using conn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction, which
            ' takes its write lock at the first write rather than at the start.
            Using sqc As SqliteTransaction = conn.Connection.BeginTransaction(True)
                ' The three commands are built once per call and reused for each model, with their
                ' parameters cleared before each use.
                Dim sqlExists As New Microsoft.Data.Sqlite.SqliteCommand($"Select [AuditionEvidence] from {tblName} where AuditionEvidence = @AuditionEvidence", conn.Connection, sqc)
                sqlExists.CommandType = Data.CommandType.Text

                Dim sqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tblName} Set [AuditionEvidence] = @AuditionEvidence,[AuditionApplicant] = @AuditionApplicant,[AuditionEvidenceDsc] = @AuditionEvidenceDsc,[MediaType] = @MediaType,[FileExtension] = @FileExtension,[LinkURL] = @LinkURL,[DateEvidenceProvided] = @DateEvidenceProvided,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionEvidence]= @AuditionEvidence", conn.Connection, sqc)
                sqlUpdate.CommandType = Data.CommandType.Text

                Dim sqlInsert As New Microsoft.Data.Sqlite.SqliteCommand($"Insert into {tblName}([AuditionEvidence],[AuditionApplicant],[AuditionEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionEvidence,@AuditionApplicant,@AuditionEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, sqc)
                sqlInsert.CommandType = Data.CommandType.Text


                Try
                    For Each AuditionEvidenceModel In AuditionEvidenceModels

                        ' Reset for each model so a match on the previous model does not turn this
                        ' one into an update.
                        recExists = False

                        'Check if exists
                        sqlExists.Parameters.Clear()
                        ' Keys are bound as GUID strings, so rows only match when they were stored
                        ' in the same text form.
                        sqlExists.Parameters.AddWithValue("@AuditionEvidence", AuditionEvidenceModel.AuditionEvidence.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await sqlExists.ExecuteReaderAsync
                                ' Any returned row marks the record as present; the loop just
                                ' drains the reader.
                                While sdr.Read
                                    recExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rvalue.Success = False
                            rvalue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            rvalue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlExists)
                            Return rvalue
                        End Try


                        ' The update does not set RecordDeleted, so a row that was soft-deleted
                        ' stays deleted after being updated, while a new row is inserted with
                        ' RecordDeleted 0.
                        If recExists Then
                            'Update record..
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@AuditionEvidence", AuditionEvidenceModel.AuditionEvidence.ToString)
                                sqlUpdate.Parameters.AddWithValue("@AuditionApplicant", AuditionEvidenceModel.AuditionApplicant.ToString)
                                sqlUpdate.Parameters.AddWithValue("@AuditionEvidenceDsc", AuditionEvidenceModel.AuditionEvidenceDsc)
                                sqlUpdate.Parameters.AddWithValue("@MediaType", AuditionEvidenceModel.MediaType)
                                sqlUpdate.Parameters.AddWithValue("@FileExtension", AuditionEvidenceModel.FileExtension)
                                sqlUpdate.Parameters.AddWithValue("@LinkURL", AuditionEvidenceModel.LinkURL)
                                ' The date is converted to local time and written as text with
                                ' millisecond precision in the yyyy-MM-dd HH:mm:ss.fff pattern,
                                ' the same pattern used for the other time stamps.
                                sqlUpdate.Parameters.AddWithValue("@DateEvidenceProvided", $"{AuditionEvidenceModel.DateEvidenceProvided.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' This value is formatted as held on the model, without the
                                    ' ToLocalTime conversion applied to DateEvidenceProvided.
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{AuditionEvidenceModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await sqlUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rvalue.Success = False
                                rvalue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                rvalue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                Return rvalue
                            End Try
                        Else
                            'Insert
                            Try
                                ' Clearing sits inside the Try here, unlike the update branch, but
                                ' both leave only this model's parameters on the command.
                                sqlInsert.Parameters.Clear()
                                sqlInsert.Parameters.AddWithValue("@AuditionEvidence", AuditionEvidenceModel.AuditionEvidence.ToString)
                                sqlInsert.Parameters.AddWithValue("@AuditionApplicant", AuditionEvidenceModel.AuditionApplicant.ToString)
                                sqlInsert.Parameters.AddWithValue("@AuditionEvidenceDsc", AuditionEvidenceModel.AuditionEvidenceDsc)
                                sqlInsert.Parameters.AddWithValue("@MediaType", AuditionEvidenceModel.MediaType)
                                sqlInsert.Parameters.AddWithValue("@FileExtension", AuditionEvidenceModel.FileExtension)
                                sqlInsert.Parameters.AddWithValue("@LinkURL", AuditionEvidenceModel.LinkURL)
                                sqlInsert.Parameters.AddWithValue("@DateEvidenceProvided", $"{AuditionEvidenceModel.DateEvidenceProvided.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                If RecordInSync Then
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{AuditionEvidenceModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await sqlInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rvalue.Success = False
                                rvalue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                rvalue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                Return rvalue
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    rvalue.Success = False
                    rvalue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rvalue.ErrorContext.AdditionalInformation = $"Connection String : {conn.Connection.ConnectionString}"
                    Return rvalue
                End Try

                ' Reached only when every model succeeded; an empty list still commits an empty
                ' transaction and returns the default reply.
                sqc.Commit()

            End Using

        End Using

        Return rvalue
    End Function


    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, keeping the
    ''' row while the lookups, which filter on RecordDeleted = 0, stop returning it. A key that
    ''' matches no row changes nothing and is not treated as an error.
    ''' </summary>
    Public Async Function DeleteAuditionEvidenceToSyncAsync(RecordInSync As Boolean, AuditionEvidence As Guid) As Task(Of ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim tblName As String = "tblAuditionEvidence"

        If UseMasterDatabase Then tblName = $"{tblName}Master"

        Using conn As New DatabaseConnection

            Using sqc As SqliteTransaction = conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    'Delete
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {tblName} where [AuditionEvidence] = @AuditionEvidence", conn.Connection, sqc)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            sqlDelete.Parameters.AddWithValue("@AuditionEvidence", AuditionEvidence.ToString)
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The error is only recorded here; control still goes on to the Commit
                            ' below and the reply is returned after it.
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using

                Else
                    'Soft delete
                    Using sqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [AuditionEvidence] = @AuditionEvidence", conn.Connection, sqc)
                        sqlUpdate.CommandType = Data.CommandType.Text

                        Try
                            sqlUpdate.Parameters.AddWithValue("@AuditionEvidence", AuditionEvidence.ToString)
                            Await sqlUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                        End Try

                    End Using
                End If

                sqc.Commit()

            End Using

        End Using

        Return replyContext
    End Function


    ''' <summary>
    ''' Same hard or soft delete choice as the single version, but for many keys in one statement
    ''' whose IN list is built as text from the GUIDs.
    ''' </summary>
    Public Async Function DeleteAuditionEvidenceListToSyncAsync(RecordInSync As Boolean, syncAuditionEvidenceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim tblName As String = "tblAuditionEvidence"
        Dim sAuditionEvidenceGuids As String

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        sAuditionEvidenceGuids = ""
        ' For two keys A and B the loop yields 'A','B', which goes inside the parentheses of the
        ' IN clause.
        For Each AuditionEvidence In syncAuditionEvidenceGuids
            ' The comma goes in only before the second and later items, so the list has no leading
            ' or trailing comma.
            If sAuditionEvidenceGuids <> "" Then
                sAuditionEvidenceGuids &= ","
            End If
            ' Each GUID is quoted because the key column holds text, matching the string form
            ' bound in the single-key methods.
            sAuditionEvidenceGuids &= $"'{AuditionEvidence.ToString}'"
        Next

        Using conn As New DatabaseConnection

            Using sqc As SqliteTransaction = conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    'Delete
                    Using sqlDelete As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {tblName} where [AuditionEvidence] In ({sAuditionEvidenceGuids})", conn.Connection, sqc)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using

                Else
                    'Soft delete
                    Using sqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [AuditionEvidence] In ({sAuditionEvidenceGuids})", conn.Connection, sqc)
                        sqlUpdate.CommandType = Data.CommandType.Text
                        Try
                            Await sqlUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                        End Try

                    End Using
                End If

                sqc.Commit()

            End Using

        End Using

        Return replyContext
    End Function


    ''' <summary>
    ''' Builds one select over the local table, keeping only rows with RecordDeleted = 0, and maps
    ''' every row through ReadLookup. A Predicate is wrapped in parentheses so an OR inside it
    ''' cannot bypass that filter: "a = 1 or b = 2" becomes where (a = 1 or b = 2) and the deleted
    ''' test.
    ''' </summary>
    Public Async Function AuditionEvidenceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionEvidenceModel))
        Dim replyContext As New ServerLKModelListReplyContext(Of LKAuditionEvidenceModel)
        Dim lkList As List(Of LKAuditionEvidenceModel)
        Dim sOrderBy As String
        Dim sSQL As String
        Dim tblName As String = "tblAuditionEvidence"

        lkList = New List(Of LKAuditionEvidenceModel)

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        sSQL = ""

        ' The base sort order is appended as it stands, so a non-empty value must be a full order
        ' by clause like the default below.
        sOrderBy = Me.GetLookupListSortOrder
        If sOrderBy = "" Then
            sOrderBy = $"order by {tblName}.AuditionApplicant"
        End If

        ' LookupSQL ends with the table name, so the where clause and order are simply appended
        ' after it.
        sSQL = LookupSQL()
        If Predicate = "" Then
            sSQL &= $" where {tblName}.RecordDeleted = 0 {sOrderBy}"
        Else
            sSQL &= $" where ({Predicate}) and {tblName}.RecordDeleted = 0 {sOrderBy}"
        End If

        Using conn As New DatabaseConnection
            Using sqlSelect As New Microsoft.Data.Sqlite.SqliteCommand(sSQL, conn.Connection)
                Try
                    sqlSelect.CommandType = Data.CommandType.Text

                    Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync
                        While sdr.Read
                            lkList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' Success is left at the reply's default, so a query that returns no rows
                    ' gives an empty list, not an error.
                    replyContext.ModelList = lkList

                    Return replyContext
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                    Return replyContext
                End Try

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Finds one record by key through the general lookup, so soft-deleted rows are never returned.
    ''' When no row matches, Model is Nothing and the reply still succeeds.
    ''' </summary>
    Public Async Function AuditionEvidenceLookupItemAsync(AuditionEvidence As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionEvidenceModel))
        Dim replyContext As New ServerLKModelReplyContext(Of LKAuditionEvidenceModel)
        Dim lkReplyContext As ServerLKModelListReplyContext(Of LKAuditionEvidenceModel)
        Dim tblName = "tblAuditionEvidence"

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        ' The column is qualified with the same table name the lookup selects from, and the GUID
        ' is quoted to match its text storage.
        lkReplyContext = Await AuditionEvidenceLookupAsync($"{tblName}.AuditionEvidence = '{AuditionEvidence}'")

        If lkReplyContext.Success Then
            replyContext.Model = lkReplyContext.ModelList.FirstOrDefault
        Else
            ' Copies the lookup's error into this single-item reply so the caller sees why it
            ' failed.
            replyContext.SetError(lkReplyContext.ErrorContext, "")
        End If


        Return replyContext
    End Function


    ''' <summary>
    ''' Returns every non-deleted record for one applicant, ordered by the base sort order or else
    ''' by AuditionApplicant.
    ''' </summary>
    Public Async Function AuditionEvidenceLookupByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionEvidenceModel))
        Dim replyContext As ServerLKModelListReplyContext(Of LKAuditionEvidenceModel)
        Dim tblName As String = "tblAuditionEvidence"

        If (UseMasterDatabase) Then tblName = $"{tblName}Master"

        replyContext = Await AuditionEvidenceLookupAsync($"{tblName}.AuditionApplicant = '{AuditionApplicant}'")

        Return replyContext
    End Function

    ''' <summary>
    ''' Builds the query text for the base helper; with the defaults it reads
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. ConfigureAwait(False) lets the method
    ''' continue without the calling context.
    ''' </summary>
    Public Async Function GetAuditionEvidenceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))
        Dim predicate As String
        Dim rvalue As ServerModelListReplyContext(Of AuditionEvidenceModel)

        predicate = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        rvalue = Await GetModelListAsync(Of AuditionEvidenceModel)("AuditionEvidence/GetAuditionEvidenceModelList", predicate).ConfigureAwait(False)

        Return rvalue
    End Function


    ''' <summary>
    ''' Fetches one model from the remote service by key, using the base helper with the route
    ''' "AuditionEvidence".
    ''' </summary>
    Public Async Function GetAuditionEvidenceModelAsync(AuditionEvidence As Guid) As Task(Of ServerModelReplyContext(Of AuditionEvidenceModel))
        Dim predicate As String
        Dim rvalue As ServerModelReplyContext(Of AuditionEvidenceModel)

        predicate = $"AuditionEvidence={AuditionEvidence}"
        rvalue = Await GetModelAsync(Of AuditionEvidenceModel)("AuditionEvidence", predicate).ConfigureAwait(False)

        Return rvalue
    End Function

    ''' <summary>
    ''' Same list fetch as above but filtered by applicant through a separate route, with no paging
    ''' values sent.
    ''' </summary>
    Public Async Function GetAuditionEvidenceModelListByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))
        Dim predicate As String
        Dim rvalue As ServerModelListReplyContext(Of AuditionEvidenceModel)

        predicate = $"AuditionApplicant={AuditionApplicant}"
        rvalue = Await GetModelListAsync(Of AuditionEvidenceModel)("AuditionEvidence/GetAuditionEvidenceModelListByAuditionApplicant", predicate).ConfigureAwait(False)

        Return rvalue
    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only after a successful send, so a failed send leaves the model's
    ''' change state as it was.
    ''' </summary>
    Public Async Function UpdateAuditionEvidenceModelAsync(AuditionEvidenceModel As AuditionEvidenceModel) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext


        replyContext = Await UpdateModelAsync(Of AuditionEvidenceModel)("AuditionEvidence", AuditionEvidenceModel).ConfigureAwait(False)

        If replyContext.Success Then
            AuditionEvidenceModel.AcceptAllChanges()
        End If


        Return replyContext
    End Function


    Public Async Function UpdateAuditionEvidenceModelListAsync(AuditionEvidenceModels As List(Of AuditionEvidenceModel)) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        Dim filteredAuditionEvidenceModels As List(Of AuditionEvidenceModel)

        ' An empty input makes no remote call and returns a new default reply.
        If AuditionEvidenceModels.Count > 0 Then

            ' Sends only models that are added, modified or deleted; if none are, the remote call
            ' still runs with an empty list.
            filteredAuditionEvidenceModels = (From m In AuditionEvidenceModels Where m.IsAddedOrModified Or m.IsDeleted).ToList

            replyContext = Await UpdateModelListAsync(Of AuditionEvidenceModel)("AuditionEvidence", filteredAuditionEvidenceModels).ConfigureAwait(False)

            ' Only the filtered models have their changes accepted; unchanged models were not sent
            ' and are not touched.
            If replyContext.Success Then
                For Each m In filteredAuditionEvidenceModels
                    m.AcceptAllChanges()
                Next
            End If
        Else
            replyContext = New ServerReplyContext
        End If


        Return replyContext
    End Function

    ''' <summary>
    ''' Passes the last sync time, paging, customer, owner and split mode straight to the base sync
    ''' helper and returns its reply unchanged.
    ''' </summary>
    Public Async Function GetAuditionEvidenceToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionEvidenceModel))
        Dim replyContext As ServerLKModelListReplyContext(Of AuditionEvidenceModel)


        replyContext = Await GetToSyncAsync(Of AuditionEvidenceModel)("AuditionEvidence", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)


        Return replyContext
    End Function


End Class
