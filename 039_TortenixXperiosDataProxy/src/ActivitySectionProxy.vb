' Keeps a local SQLite table of activity sections in step with a server API and reads lookups from
' it, while also passing model reads, saves and sync pulls through to the server via the base
' proxy's generic helpers. UseMasterDatabase is shared state that every local method reads to pick
' between tblActivitySection and tblActivitySectionMaster, so one proxy instance always works
' against one table. ValidateLocalTable creates or rebuilds that table, and the sync writers,
' deleters and lookups all expect it to exist. Server pulls arrive as ActivitySectionModel lists
' that UpdateActivitySectionListToSyncAsync upserts locally, and RecordInSync decides whether a
' written row counts as matching the server or as a local change still to send.
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ActivitySectionProxy : Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so the mode flags and API key keep whatever values TortenixBaseProxy gives
    ''' them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passing a String picks this overload, which uses the unauthorised API service unless told
    ''' otherwise, the opposite default of the Boolean-only overload below.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' No API key is set here, and the unauthorised service is off by default.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "Sync Database"

    ''' <summary>
    ''' ReplyObject comes back True when the table already existed at the expected version and False
    ''' when it had to be created or rebuilt; Success is False when any step failed, with
    ''' ErrorContext taken from that step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim r As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using con As New DatabaseConnection

            'Validation Version 
            Dim ValidationVersion As Integer = 2

            'Do we have the right version in the database model 
            Dim rsv = LocalDatabase.GetLocalObjectVersionNo(TableName, con.Connection)
            ' The version lookup's reply is converted to this method's Boolean reply type,
            ' defaulting to False, before it is returned.
            If Not rsv.Success Then
                r = rsv.AsServerObjectReplyContext(False)
                Return r
            End If

            ' The existence check already replies with the same Boolean context type, so a failure
            ' is returned as it stands.
            Dim rsl = LocalDatabase.TableExists(TableName, con.Connection)
            If Not rsl.Success Then
                Return rsl
            End If

            ' Either a version other than 2 or a missing table forces a rebuild; for example
            ' version 1 with the table present drops and recreates it, while a missing table skips
            ' the drop and only creates.
            If (rsv.ReplyObject <> ValidationVersion) OrElse (Not rsl.ReplyObject) Then

                'Drop We need to update the model
                If rsl.ReplyObject Then
                    ' Dropping discards every local row, so after a rebuild the table starts empty
                    ' and has to be refilled by a sync.
                    Dim ds = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", con.Connection)
                    If Not ds.Success Then
                        r.Success = False
                        r.ErrorContext = ds.ErrorContext
                        Return r
                    End If

                End If

                'Now Create Database Model 
                Dim s = ActivitySectionModel.GetCreateSQLite(UseMasterDatabase)
                ' GetCreateSQLite returns a sequence of statements run in order on the same
                ' connection; the first failing one stops the loop and its error is returned,
                ' leaving later statements unrun.
                For Each su In s
                    Dim cs = LocalDatabase.ExecuteLocalSQL(su, con.Connection)
                    If Not cs.Success Then
                        r.Success = False
                        r.ErrorContext = cs.ErrorContext
                        Return r
                    End If
                Next

                ' Marks that the table was newly built, so callers can tell a fresh, empty table
                ' from an existing one.
                r.ReplyObject = False

            End If

        End Using

        Return r

    End Function

    ''' <summary>
    ''' The ActivitySection column is read as text and parsed back to a Guid, which works because
    ''' the writers below store it with Guid.ToString; the other columns are assigned straight from
    ''' the reader.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivitySectionModel
        Return New LKActivitySectionModel With {
               .ActivitySection = Guid.Parse(sdr("ActivitySection")),
               .ActivitySectionDsc = sdr("ActivitySectionDsc"),
               .ActivitySectionNarrative = sdr("ActivitySectionNarrative"),
               .Archive = sdr("Archive")
            }
    End Function

    ''' <summary>
    ''' Returns the unfiltered select with no trailing clause, so ActivitySectionLookupAsync can
    ''' append its where and order by parts; with UseMasterDatabase set it reads "Select * from
    ''' tblActivitySectionMaster".
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Return "Select * from " & TableName & ""

    End Function

    ''' <summary>
    ''' Upserts each model: a keyed select decides between update and insert, all inside one
    ''' transaction so the batch is committed together at the end.
    ''' </summary>
    Public Async Function UpdateActivitySectionListToSyncAsync(RecordInSync As Boolean, ActivitySectionModels As List(Of ActivitySectionModel)) As Task(Of ServerReplyContext)

        Dim r As New ServerReplyContext

        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using con As New DatabaseConnection

            ' Any early Return below leaves this transaction uncommitted, so disposing it at the
            ' end of the Using block does not keep rows already written earlier in the batch.
            Using tran = con.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model, with parameters
                ' cleared and re-added on each pass.
                Dim cmd_Check = New SqliteCommand("Select [ActivitySection] from " & TableName & " where ActivitySection = @ActivitySection", con.Connection, tran)
                cmd_Check.CommandType = CommandType.Text

                Dim cmd_Update = New SqliteCommand _
                                    ("Update " & TableName & " Set [ActivitySection] = @ActivitySection,[ActivitySectionDsc] = @ActivitySectionDsc,[ActivitySectionNarrative] = @ActivitySectionNarrative,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivitySection]= @ActivitySection", con.Connection, tran)
                cmd_Update.CommandType = CommandType.Text

                Dim cmd_Insert = New SqliteCommand _
                                    ("Insert into " & TableName & "([ActivitySection],[ActivitySectionDsc],[ActivitySectionNarrative],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivitySection,@ActivitySectionDsc,@ActivitySectionNarrative,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", con.Connection, tran)
                cmd_Insert.CommandType = CommandType.Text

                Try

                    For Each de In ActivitySectionModels
                        Dim Found As Boolean = False

                        cmd_Check.Parameters.Clear()
                        cmd_Check.Parameters.AddWithValue("@ActivitySection", de.ActivitySection.ToString)

                        Try
                            Using sdr = Await cmd_Check.ExecuteReaderAsync()
                                ' Any returned row means the key is already present; the loop only
                                ' drains the reader.
                                While sdr.Read
                                    Found = True
                                End While
                            End Using
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Check)
                            Return r
                        End Try

                        ' An update leaves RecordDeleted as it was, so a row flagged as deleted
                        ' locally stays flagged after this write.
                        If Found Then
                            cmd_Update.Parameters.Clear()

                            Try
                                cmd_Update.Parameters.AddWithValue("@ActivitySection", de.ActivitySection.ToString)
                                cmd_Update.Parameters.AddWithValue("@ActivitySectionDsc", de.ActivitySectionDsc)
                                cmd_Update.Parameters.AddWithValue("@ActivitySectionNarrative", de.ActivitySectionNarrative)
                                cmd_Update.Parameters.AddWithValue("@Archive", de.Archive)

                                ' In sync, ModifiedDateTime is nulled and LastSyncDateTime set to
                                ' now, so the row no longer counts as a pending local change;
                                ' otherwise ModifiedDateTime is set to now and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    cmd_Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as text in a fixed year-first format
                                    ' down to milliseconds, so text comparison keeps time order.
                                    cmd_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmd_Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmd_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", de.LastSyncDateTime))
                                End If

                                Await cmd_Update.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                r.Success = False
                                r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Update)
                                Return r
                            End Try

                        Else

                            Try
                                cmd_Insert.Parameters.Clear()

                                ' Insert mirrors the update's column values and adds RecordDeleted
                                ' = 0, so new rows are visible to lookups.
                                cmd_Insert.Parameters.AddWithValue("@ActivitySection", de.ActivitySection.ToString)
                                cmd_Insert.Parameters.AddWithValue("@ActivitySectionDsc", de.ActivitySectionDsc)
                                cmd_Insert.Parameters.AddWithValue("@ActivitySectionNarrative", de.ActivitySectionNarrative)
                                cmd_Insert.Parameters.AddWithValue("@Archive", de.Archive)

                                If RecordInSync Then
                                    cmd_Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmd_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmd_Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmd_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", de.LastSyncDateTime))
                                End If

                                Await cmd_Insert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                r.Success = False
                                r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Insert)
                                Return r
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers and attaches the
                    ' connection string instead of the SQL text.
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    r.ErrorContext.AdditionalInformation = "Connection String : " & con.Connection.ConnectionString
                    Return r
                End Try

                ' Reached only when every model was written, which keeps the whole list in one
                ' commit.
                tran.Commit()

            End Using

        End Using

        Return r

    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright; otherwise it is only flagged RecordDeleted =
    ''' 1, which hides it from lookups while keeping it in the table.
    ''' </summary>
    Public Async Function DeleteActivitySectionToSyncAsync(RecordInSync As Boolean, ActivitySection As Guid) As Task(Of ServerReplyContext)

        Dim r As New ServerReplyContext
        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using con As New DatabaseConnection

            Using tran = con.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using cmd_Delete = New SqliteCommand _
                                             ("Delete from " & TableName & " where [ActivitySection] = @ActivitySection", con.Connection, tran)
                        cmd_Delete.CommandType = CommandType.Text

                        Try
                            ' The key is bound as Guid.ToString text to match how rows are
                            ' written.
                            cmd_Delete.Parameters.AddWithValue("@ActivitySection", ActivitySection.ToString)
                            Await cmd_Delete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' A failed delete is reported through r rather than thrown, and
                            ' execution still reaches Commit below.
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Delete)
                        End Try

                    End Using
                Else
                    Using cmd_Delete = New SqliteCommand _
                                             ("Update " & TableName & " Set RecordDeleted = 1 where [ActivitySection] = @ActivitySection", con.Connection, tran)
                        cmd_Delete.CommandType = CommandType.Text

                        Try
                            cmd_Delete.Parameters.AddWithValue("@ActivitySection", ActivitySection.ToString)
                            Await cmd_Delete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Delete)
                        End Try

                    End Using
                End If

                tran.Commit()

            End Using

        End Using

        Return r

    End Function

    ''' <summary>
    ''' Deletes or flags a whole set of rows in a single statement by placing the keys in an IN
    ''' list.
    ''' </summary>
    Public Async Function DeleteActivitySectionListToSyncAsync(RecordInSync As Boolean, syncActivitySectionGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim r As New ServerReplyContext
        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim synActivitySections = ""

        ' Builds a comma-separated list of quoted keys, so two GUIDs give 'first','second'; the
        ' same Guid.ToString text used on insert keeps the literals matching stored keys.
        For Each g In syncActivitySectionGuids
            If synActivitySections <> "" Then
                synActivitySections = synActivitySections & ","
            End If
            synActivitySections = synActivitySections & "'" & g.ToString() & "'"
        Next

        Using con As New DatabaseConnection

            Using tran = con.Connection.BeginTransaction(True)

                ' The same hard delete versus RecordDeleted flag choice as the single-row delete
                ' applies to every key in the list.
                If RecordInSync Then
                    Using cmd_Delete = New SqliteCommand _
                                             ("Delete from " & TableName & " where [ActivitySection] In (" & synActivitySections & ")", con.Connection, tran)
                        cmd_Delete.CommandType = CommandType.Text

                        Try
                            Await cmd_Delete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Delete)
                        End Try

                    End Using
                Else
                    Using cmd_Delete = New SqliteCommand _
                                             ("Update " & TableName & " Set RecordDeleted = 1 where [ActivitySection] In (" & synActivitySections & ")", con.Connection, tran)
                        cmd_Delete.CommandType = CommandType.Text

                        Try
                            Await cmd_Delete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_Delete)
                        End Try

                    End Using
                End If

                tran.Commit()

            End Using

        End Using

        Return r

    End Function

    ''' <summary>
    ''' Returns non-deleted rows as lookup models, optionally narrowed by a caller-supplied SQL
    ''' condition, ordered by the base sort order or by description.
    ''' </summary>
    Public Async Function ActivitySectionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivitySectionModel))

        Dim r As New ServerLKModelListReplyContext(Of LKActivitySectionModel)
        Dim s As New List(Of LKActivitySectionModel)

        '25Aug2024 - Now Allow for finding the table name for the master or transaction table 
        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim sql = ""

        'Development Note 
        '18Jul2023 - We don't Include the enable flag in lookups 
        Dim SortOrder = GetLookupListSortOrder()

        ' Without a base-supplied sort order the list is ordered by ActivitySectionDsc, for
        ' example "order by tblActivitySection.ActivitySectionDsc".
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".ActivitySectionDsc"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            sql = sql & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter; "a or b" becomes "where (a or b) and
            ' tblActivitySection.RecordDeleted = 0 order by ...".
            sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using con As New DatabaseConnection
            Using cmd_TSQL = New SqliteCommand(sql, con.Connection)

                Try
                    cmd_TSQL.CommandType = CommandType.Text

                    Using sdr = Await cmd_TSQL.ExecuteReaderAsync()
                        While sdr.Read
                            s.Add(ActivitySectionProxy.ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is only assigned after every row is read, so on failure the caller
                    ' gets Success False and whatever ModelList the reply context starts with.
                    r.ModelList = s

                Catch ex As Exception
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd_TSQL)
                End Try

            End Using
        End Using

        Return r

    End Function

    ''' <summary>
    ''' Reuses ActivitySectionLookupAsync with a key predicate, so a soft-deleted row is not found
    ''' here either.
    ''' </summary>
    Public Async Function ActivitySectionLookupItemAsync(ActivitySection As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivitySectionModel))

        Dim r As New ServerLKModelReplyContext(Of LKActivitySectionModel)

        Dim TableName = "tblActivitySection"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Formatting the Guid gives its standard hyphenated text, matching the stored key.
        Dim lr = Await ActivitySectionLookupAsync(String.Format(TableName & ".ActivitySection = '{0}'", ActivitySection))

        If lr.Success Then
            ' FirstOrDefault yields Nothing when no row matches, while the reply still reports
            ' success.
            r.Model = lr.ModelList.FirstOrDefault
        Else
            r.SetError(lr.ErrorContext, "")
        End If

        Return r

    End Function

#End Region

    ''' <summary>
    ''' Paging is passed to the server as a query string; the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetActivitySectionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivitySectionModel))

        Dim r As ServerModelListReplyContext(Of ActivitySectionModel)

        Dim Parameters As String = String.Format _
                                   ("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        r = Await GetModelListAsync(Of ActivitySectionModel)("ActivitySection/GetActivitySectionModelList", Parameters).ConfigureAwait(False)

        Return r

    End Function

    Public Async Function GetActivitySectionModelAsync(ActivitySection As Guid) As Task(Of ServerModelReplyContext(Of ActivitySectionModel))

        Dim r As ServerModelReplyContext(Of ActivitySectionModel)

        Dim Parameters As String = String.Format _
                                   ("ActivitySection={0}", ActivitySection)

        ' Fetches one model by key from the ActivitySection endpoint through the base
        ' GetModelAsync.
        r = Await GetModelAsync(Of ActivitySectionModel)("ActivitySection", Parameters).ConfigureAwait(False)

        Return r

    End Function

    Public Async Function UpdateActivitySectionModelAsync(ActivitySectionModel As ActivitySectionModel) As Task(Of ServerReplyContext)
        Dim r As ServerReplyContext

        ' Sends the model to the server via the base UpdateModelAsync.
        r = Await UpdateModelAsync(Of ActivitySectionModel)("ActivitySection", ActivitySectionModel).ConfigureAwait(False)

        ' Change tracking is cleared only after the server accepts the save, so a failed save
        ' keeps the model marked for another try.
        If r.Success Then
            ActivitySectionModel.AcceptAllChanges()
        End If

        Return r

    End Function

    ''' <summary>
    ''' An empty input list makes no server call and returns a fresh reply context; a non-empty list
    ''' whose models are all unchanged still calls the server with an empty list.
    ''' </summary>
    Public Async Function UpdateActivitySectionModelListAsync(ActivitySectionModels As List(Of ActivitySectionModel)) As Task(Of ServerReplyContext)

        Dim r As ServerReplyContext

        If ActivitySectionModels.Count > 0 Then

            ' Only added, modified or deleted models are sent, which keeps unchanged models out of
            ' the request.
            Dim ModelsToSync As List(Of ActivitySectionModel) = (From m In ActivitySectionModels
                                                                 Where m.IsAddedOrModified() Or m.IsDeleted()).ToList

            r = Await UpdateModelListAsync(Of ActivitySectionModel)("ActivitySection", ModelsToSync).ConfigureAwait(False)

            ' Acceptance is applied only to the models that were sent, and only on success.
            If r.Success Then
                For Each m In ModelsToSync
                    m.AcceptAllChanges()
                Next
            End If

        Else
            r = New ServerReplyContext
        End If

        Return r

    End Function

    Public Async Function GetActivitySectionToSyncAsync( _
                                                    LastSyncDateTime As DateTime,
                                                    Offset As Integer,
                                                    Take As Integer,
                                                    CustomerID As Guid,
                                                    Owner As Guid,
                                                    SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivitySectionModel))

        ' Delegates the paged pull of changes since LastSyncDateTime to the base GetToSyncAsync,
        ' with the customer, owner and split mode passed through unchanged.
        Return Await GetToSyncAsync(Of ActivitySectionModel) _
                        ("ActivitySection", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateActivitySectionToSyncAsync(RecordInSync As Boolean, ActivitySectionModel As ActivitySectionModel) As Task(Of ServerReplyContext)

        Dim r As ServerReplyContext

        ' Wraps the single model in a one-item list so it goes through the same transactional
        ' upsert as a batch.
        r = Await UpdateActivitySectionListToSyncAsync(RecordInSync, New List(Of ActivitySectionModel) From {ActivitySectionModel})

        Return r

    End Function

End Class
