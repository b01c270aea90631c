' Keeps audition-genre link rows in a local SQLite table and passes model reads and writes to a
' remote service through the inherited base-proxy helpers. Every local method picks
' tblAuditionGenre, or tblAuditionGenreMaster when UseMasterDatabase is set, so the flag chosen at
' construction decides which table all local reads and writes touch. ValidateLocalTable builds
' that table at the expected version. The sync writers stamp ModifiedDateTime and LastSyncDateTime
' to mark rows as matching the server or carrying local changes. The lookups read only rows whose
' RecordDeleted is 0 into LKAuditionGenreModel objects.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class AuditionGenreProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both flags as the base constructor sets them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, unlike the other flag-only overload, where
    ''' it defaults to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the table already existed at the expected version, and False
    ''' when it had to be built or rebuilt. Success is False, with the failing step's error, if a
    ''' check, drop or create fails. Example: stored version 0 and table present gives drop, then
    ''' create, then ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rpl As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Using db As DatabaseConnection = New DatabaseConnection
            ' The expected schema version for this table. Changing it makes the next call drop and
            ' rebuild the table, losing every local row.
            Dim tableVersion As Integer = 1
            Dim rplVersion = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)
            If Not rplVersion.Success Then
                rpl = rplVersion.AsServerObjectReplyContext(False)
                Return rpl
            End If
            Dim rplTableExists = LocalDatabase.TableExists(tableName, db.Connection)
            If Not rplTableExists.Success Then
                ' The table-exists reply has the same Boolean reply type, so it is handed back
                ' unchanged on failure.
                Return rplTableExists
            End If
            ' A rebuild happens on a version mismatch even when the table exists, and always when
            ' the table is missing.
            If rplVersion.ReplyObject <> tableVersion OrElse rplTableExists.ReplyObject = False Then
                If rplTableExists.ReplyObject Then
                    ' Only drops when the table is present, so a first-time create does not fail
                    ' on a missing table.
                    Dim rplDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", db.Connection)
                    If Not rplDrop.Success Then
                        rpl.Success = False
                        rpl.ErrorContext = rplDrop.ErrorContext
                        Return rpl
                    End If
                End If
                ' The model supplies the create statements for the chosen table. They run in order
                ' outside any transaction, so a failure part way leaves the earlier statements
                ' applied.
                Dim sql As List(Of String) = AuditionGenreModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each s As String In sql
                    Dim rplCreate = LocalDatabase.ExecuteLocalSQL(s, db.Connection)
                    If Not rplCreate.Success Then
                        rpl.Success = False
                        rpl.ErrorContext = rplCreate.ErrorContext
                        Return rpl
                    End If
                Next
                ' Also reached when an existing table was dropped for a version mismatch.
                rpl.ReplyObject = False 'Table didn't exist, though it has been created.
            End If
        End Using
        Return rpl
    End Function
    ''' <summary>
    ''' Shared so it can map any reader that has AuditionGenre, Audition and Genre columns.
    ''' Guid.Parse throws on text that is not a GUID, and the calling lookup's catch turns that into
    ''' a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionGenreModel
        'By default use the read for the model and to create the object from that.
        'But if customising the LK than create a custom LK for this function.
        Dim model As LKAuditionGenreModel

        model = New LKAuditionGenreModel()
        model.AuditionGenre = Guid.Parse(sdr("AuditionGenre"))
        model.Audition = Guid.Parse(sdr("Audition"))
        model.Genre = Guid.Parse(sdr("Genre"))
        Return model
    End Function
    ''' <summary>
    ''' Returns the bare select with no where or order clause. AuditionGenreLookupAsync appends
    ''' both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Return "Select * from " & tableName & ""
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so it shares the batch's transaction and upsert
    ''' logic.
    ''' </summary>
    Public Async Function UpdateAuditionGenreToSyncAsync(ByVal RecordInSync As Boolean, AuditionGenreModel As AuditionGenreModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionGenreListToSyncAsync(RecordInSync, New List(Of AuditionGenreModel) From {AuditionGenreModel})
    End Function
    ''' <summary>
    ''' Upserts each model by its AuditionGenre key: a select decides between update and insert.
    ''' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime set to now, marking
    ''' the row as matching the server. With False, ModifiedDateTime is now and LastSyncDateTime
    ''' keeps the model's value, marking a pending local change. Inserts always write RecordDeleted
    ''' 0; updates leave it untouched.
    ''' </summary>
    Public Async Function UpdateAuditionGenreListToSyncAsync(ByVal RecordInSync As Boolean, AuditionGenreModels As List(Of AuditionGenreModel)) As Task(Of ServerReplyContext)
        Dim rpl As ServerReplyContext = New ServerReplyContext
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Using cn As DatabaseConnection = New DatabaseConnection
            ' Commit is reached only after every model succeeds. Each early Return disposes the
            ' transaction uncommitted, which rolls back rows already written in this batch.
            Using trn As SqliteTransaction = cn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, so each use clears
                ' its parameters first.
                Dim existsCMD As SqliteCommand = New SqliteCommand("Select [AuditionGenre] from " & tableName & " where AuditionGenre = @AuditionGenre", cn.Connection, trn)
                existsCMD.CommandType = CommandType.Text
                Dim updateCMD As SqliteCommand = New SqliteCommand("Update " & tableName & " Set [AuditionGenre] = @AuditionGenre,[Audition] = @Audition,[Genre] = @Genre,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionGenre]= @AuditionGenre", cn.Connection, trn)
                updateCMD.CommandType = CommandType.Text
                Dim insertCMD As SqliteCommand = New SqliteCommand("Insert into " & tableName & "([AuditionGenre],[Audition],[Genre],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionGenre,@Audition,@Genre,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, trn)
                insertCMD.CommandType = CommandType.Text
                Try
                    For Each m As AuditionGenreModel In AuditionGenreModels
                        Dim matched As Boolean = False
                        existsCMD.Parameters.Clear()
                        ' Keys are stored as Guid text, so lookups by key must compare against the
                        ' same string form.
                        existsCMD.Parameters.AddWithValue("@AuditionGenre", m.AuditionGenre.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await existsCMD.ExecuteReaderAsync
                                ' Reading to the end drains the reader, so it is closed before the
                                ' update or insert runs on the same connection.
                                While sdr.Read
                                    matched = True
                                End While
                            End Using
                        Catch ex As Exception
                            rpl.Success = False
                            rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(existsCMD)
                            Return rpl
                        End Try
                        If matched Then
                            updateCMD.Parameters.Clear()
                            Try
                                updateCMD.Parameters.AddWithValue("@AuditionGenre", m.AuditionGenre.ToString)
                                updateCMD.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                                updateCMD.Parameters.AddWithValue("@Genre", m.Genre.ToString)
                                If RecordInSync Then
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as text with milliseconds in
                                    ' year-first order, so comparing the strings orders them by
                                    ' time.
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Keeps the model's own last-sync time, so the row still reads
                                    ' as changed after its last sync.
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await updateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rpl.Success = False
                                rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                Return rpl
                            End Try
                        Else
                            Try
                                insertCMD.Parameters.Clear()
                                insertCMD.Parameters.AddWithValue("@AuditionGenre", m.AuditionGenre.ToString)
                                insertCMD.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                                insertCMD.Parameters.AddWithValue("@Genre", m.Genre.ToString)
                                If RecordInSync Then
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await insertCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rpl.Success = False
                                rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                                Return rpl
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as iterating the
                    ' list. It reports the connection string because there is no single command to
                    ' describe.
                    rpl.Success = False
                    rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rpl.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return rpl
                End Try
                trn.Commit()
            End Using
        End Using
        Return rpl
    End Function
    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which hides the row from every lookup while keeping it in the table. A key with no row
    ''' changes nothing and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteAuditionGenreToSyncAsync(ByVal RecordInSync As Boolean, AuditionGenre As Guid) As Task(Of ServerReplyContext)
        Dim rpl As ServerReplyContext = New ServerReplyContext
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Using cn As DatabaseConnection = New DatabaseConnection
            Using trn As SqliteTransaction = cn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [AuditionGenre] = @AuditionGenre", cn.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@AuditionGenre", AuditionGenre.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rpl.Success = False
                            rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionGenre] = @AuditionGenre", cn.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@AuditionGenre", AuditionGenre.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rpl.Success = False
                            rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' The outcome of the single command is already recorded in rpl when the
                ' transaction commits.
                trn.Commit()
            End Using
        End Using
        Return rpl
    End Function
    ''' <summary>
    ''' Same hard or soft delete as the single-key version, applied to every listed key in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteAuditionGenreListToSyncAsync(ByVal RecordInSync As Boolean, syncAuditionGenreGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rpl As ServerReplyContext = New ServerReplyContext
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Dim deleteString As String = ""
        ' Builds a quoted, comma-separated list for the IN clause. Example: two GUIDs a and b give
        ' 'a','b'. Each Guid uses its default hyphenated text, matching how the upsert stores
        ' keys.
        For Each g As Guid In syncAuditionGenreGuids
            If deleteString <> "" Then
                deleteString = deleteString & ","
            End If
            deleteString = deleteString & "'" & g.ToString & "'"
        Next

        Using cn As DatabaseConnection = New DatabaseConnection
            Using trn As SqliteTransaction = cn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [AuditionGenre] In (" & deleteString & ")", cn.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rpl.Success = False
                            rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionGenre] In (" & deleteString & ")", cn.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rpl.Success = False
                            rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trn.Commit()
            End Using
        End Using
        Return rpl
    End Function
    ''' <summary>
    ''' Reads rows whose RecordDeleted is 0, optionally narrowed by a caller predicate, and maps
    ''' each one with ReadLookup. Any failure returns Success False with the command text attached
    ''' and no model list.
    ''' </summary>
    Public Async Function AuditionGenreLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionGenreModel))

        Dim rpl As ServerLKModelListReplyContext(Of LKAuditionGenreModel) = New ServerLKModelListReplyContext(Of LKAuditionGenreModel)
        Dim lkList As List(Of LKAuditionGenreModel) = New List(Of LKAuditionGenreModel)
        Dim tableName As String = "tblAuditionGenre"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Dim sql As String = ""

        ' A sort order from GetLookupListSortOrder wins. When it is empty, rows are ordered by the
        ' Audition column.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & tableName & ".Audition"

        sql = LookupSQL()
        If Predicate = "" Then
            sql = sql & " where " & tableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' Wrapping the predicate in parentheses keeps an OR inside it from bypassing the
            ' RecordDeleted filter. Example: "a or b" becomes where (a or b) and tbl.RecordDeleted
            ' = 0.
            sql = sql & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using cn As DatabaseConnection = New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand(sql, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            lkList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    rpl.ModelList = lkList
                    Return rpl
                Catch ex As Exception
                    rpl.Success = False
                    rpl.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rpl.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rpl
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reuses the list lookup with a key predicate. Model is Nothing when no non-deleted row
    ''' matches, and a failed lookup's error is copied into this reply.
    ''' </summary>
    Public Async Function AuditionGenreLookupItemAsync(AuditionGenre As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionGenreModel))
        Dim rpl As ServerLKModelReplyContext(Of LKAuditionGenreModel) = New ServerLKModelReplyContext(Of LKAuditionGenreModel)
        Dim tableName As String = If(Me.UseMasterDatabase, "tblAuditionGenreMaster", "tblAuditionGenre")
        ' The table prefix must match the one LookupSQL selects from, so it follows the same
        ' master flag.
        Dim auditionGenreLKRpl As ServerLKModelListReplyContext(Of LKAuditionGenreModel) = Await Me.AuditionGenreLookupAsync($"{tableName}.AuditionGenre = '{AuditionGenre}'")
        If auditionGenreLKRpl.Success Then
            rpl.Model = auditionGenreLKRpl.ModelList.FirstOrDefault
        Else
            rpl.SetError(auditionGenreLKRpl.ErrorContext, "")
        End If
        Return rpl
    End Function
    Public Async Function AuditionGenreLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionGenreModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblAuditionGenreMaster", "tblAuditionGenre")
        ' Returns every non-deleted link for one audition, in the lookup's sort order.
        Return Await Me.AuditionGenreLookupAsync($"{tableName}.Audition = '{Audition}'")
    End Function
    Public Async Function AuditionGenreLookupByGenreAsync(Genre As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionGenreModel))
        Dim tableName As String = If(Me.UseMasterDatabase, "tblAuditionGenreMaster", "tblAuditionGenre")
        ' Same as the audition filter, but keyed on the Genre column.
        Return Await Me.AuditionGenreLookupAsync($"{tableName}.Genre = '{Genre}'")
    End Function
    Public Async Function GetAuditionGenreModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
        ' Built as a query string despite the variable name. Example: defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim rqstJSON As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreModelList", rqstJSON).ConfigureAwait(False)
    End Function
    Public Async Function GetAuditionGenreModelAsync(AuditionGenre As Guid) As Task(Of ServerModelReplyContext(Of AuditionGenreModel))
        Dim rqstJSON As String = $"AuditionGenre={AuditionGenre}"
        ' Fetches one model from the remote service by key. The local table is not involved.
        Return Await Me.GetModelAsync(Of AuditionGenreModel)("AuditionGenre", rqstJSON).ConfigureAwait(False)
    End Function
    Public Async Function GetAuditionGenreModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
        Dim rqstJSON As String = $"Audition={Audition}"
        ' Remote fetch of every model linked to one audition.
        Return Await Me.GetModelListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreModelListByAudition", rqstJSON).ConfigureAwait(False)
    End Function
    Public Async Function GetAuditionGenreModelListByGenreAsync(Genre As Guid) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
        Dim rqstJSON As String = $"Genre={Genre}"
        ' Remote fetch of every model linked to one genre.
        Return Await Me.GetModelListAsync(Of AuditionGenreModel)("AuditionGenre/GetAuditionGenreModelListByGenre", rqstJSON).ConfigureAwait(False)
    End Function
    Public Async Function UpdateAuditionGenreModelAsync(AuditionGenreModel As AuditionGenreModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after a successful save, so a failed save keeps the model's
        ' change state for a retry.
        Dim rpl As ServerReplyContext = Await Me.UpdateModelAsync(Of AuditionGenreModel)("AuditionGenre", AuditionGenreModel).ConfigureAwait(False)
        If rpl.Success Then AuditionGenreModel.AcceptAllChanges()
        Return rpl
    End Function
    Public Async Function UpdateAuditionGenreModelListAsync(AuditionGenreModels As List(Of AuditionGenreModel)) As Task(Of ServerReplyContext)
        If AuditionGenreModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Example: five models with two
            ' modified send two. If none are changed, an empty list is still sent, because the
            ' count check only looks at the input list.
            Dim optimizedList As List(Of AuditionGenreModel) = AuditionGenreModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim rpl As ServerReplyContext = Await Me.UpdateModelListAsync(Of AuditionGenreModel)("AuditionGenre", optimizedList).ConfigureAwait(False)
            If rpl.Success Then
                For Each m As AuditionGenreModel In optimizedList
                    m.AcceptAllChanges()
                Next
            End If
            Return rpl
        Else
            ' An empty input makes no remote call and returns a default reply.
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Fetches a page of records from the remote service for syncing, starting from
    ''' LastSyncDateTime, with Offset and Take for paging. CustomerID, Owner and SyncSplitMode are
    ''' passed through unchanged to the base helper.
    ''' </summary>
    Public Async Function GetAuditionGenreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionGenreModel))
        Return Await Me.GetToSyncAsync(Of AuditionGenreModel)("AuditionGenre", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
End Class
