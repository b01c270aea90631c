' Keeps a local SQLite table of vision observation category responses and relays the same records
' to a remote service through the inherited base proxy. ValidateLocalTable must succeed before any
' local read or write, and every local method calls it first. It creates or rebuilds the table, or
' its Master twin, when the stored version is not 1. The remote methods only build a route and a
' query string and hand them to the inherited Get, GetList, Update and UpdateList helpers. The
' ToSync methods write or delete server records in the local table and stamp sync times, while the
' lookup methods read rows not marked deleted into lookup models through ReadLookup.
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text

''' <summary>
''' Every table-touching method derives the same name, tblVisionObservationCategoryResponse, adding
''' the suffix Master when the master flag is set, so both tables share one schema and one code
''' path.
''' </summary>
Public Class VisionObservationCategoryResponseProxy
    Inherits TortenixBaseProxy

    Sub New()
    End Sub
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Makes sure the local table exists at schema version 1. It returns True when the table was
    ''' already valid and False when it was just created. If any step fails, it returns Success =
    ''' False with the failing command's error.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True and is only set to False after a drop-and-create, so callers
        ' such as GetVisionObservationCategoryResponseToSyncAsync can tell a fresh table from an
        ' existing one.
        Dim xSR As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Validate the local data model
        '   Add table if it does not exist
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        ' The Master suffix is applied before the cache check, so the plain and Master tables are
        ' validated and cached independently.
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' Once a name is in ValidatedObjectList the whole check is skipped and True is returned,
        ' so the version lookup and table probe run at most once per name for as long as that list
        ' keeps it.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            'Get table version number
            Dim VersionNo As Integer = 1
            ' The version comes from the shared version store. The branch at the end inserts a row
            ' when the version is -1 and updates the row otherwise, so -1 marks a table with no
            ' recorded version.
            Dim sr = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If sr.Success = False Then
                Return sr.AsServerObjectReplyContext(False)
            Else
                VersionNo = sr.ReplyObject
            End If

            ' Existence is checked separately from the version. With version 1 but no table, the
            ' rebuild still runs. With a table at version 0, the table is dropped first and then
            ' recreated.
            Dim TableExists = LocalDatabase.TableExists(TableName)
            If TableExists.Success = False Then Return TableExists

            'If Table Version is out of date or table does not exists remove the table
            If VersionNo <> 1 OrElse TableExists.ReplyObject = False Then
                ' Only an existing table is dropped; a missing one goes straight to creation.
                ' Dropping removes every local row, including ones whose ModifiedDateTime is set.
                If TableExists.ReplyObject = True Then
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If DropReply.Success = False Then
                        xSR.Success = False
                        xSR.ErrorContext = DropReply.ErrorContext
                        Return xSR
                    End If
                End If

                'Create Table
                Dim sb As New StringBuilder

                ' The columns mirror the model fields written by the ToSync methods. GUIDs are
                ' kept as text, and the record's own GUID is the primary key, which allows at most
                ' one row per record.
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                sb.AppendLine("  [VisionObservationCategoryResponse] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [VisionObservationCategory] [text]  Not NULL, ")
                sb.AppendLine("  [VisionObservationSectionResponse] [text]  NULL, ")
                sb.AppendLine("  [NoOfQuestionsAnswered] [tinyint]  Not NULL, ")
                ' RecordDeleted is the soft-delete flag: inserts write 0, unsynced deletes set 1,
                ' and every lookup filters on 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The ToSync methods store both timestamps as minute-precision text; a null
                ' ModifiedDateTime means the row was last written as in sync.
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                'Create Table
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    xSR.Success = False
                    xSR.ErrorContext = CreateReply.ErrorContext
                    Return xSR
                End If


                'If Index do not exists add Index
                sb = New StringBuilder
                ' Three indexes back the lookups: one by section response, one by category, and
                ' one by both together.
                sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSectionResponse On " & TableName & " (VisionObservationSectionResponse)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    xSR.Success = False
                    xSR.ErrorContext = CreateReply.ErrorContext
                    Return xSR
                End If

                'If Index do not exists add Index
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationCategory On " & TableName & " (VisionObservationCategory)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    xSR.Success = False
                    xSR.ErrorContext = CreateReply.ErrorContext
                    Return xSR
                End If

                'If Index do not exists add Index
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSectionResponseVisionObservationCategory On " & TableName & " (VisionObservationSectionResponse,VisionObservationCategory)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    xSR.Success = False
                    xSR.ErrorContext = CreateReply.ErrorContext
                    Return xSR
                End If

                ' The version row is written last, after the table and all indexes. If any earlier
                ' step fails, the version stays unchanged and the name is not cached, so the next
                ' call repeats the rebuild.
                If VersionNo = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If CreateReply.Success = False Then
                        xSR.Success = False
                        xSR.ErrorContext = CreateReply.ErrorContext
                        Return xSR
                    End If
                Else
                    ' An existing row at another version, say 0, is moved to 1 here, so later
                    ' validations take the no-rebuild path.
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If CreateReply.Success = False Then
                        xSR.Success = False
                        xSR.ErrorContext = CreateReply.ErrorContext
                        Return xSR
                    End If
                End If

                ' Tells the caller that the table is brand new and empty.
                xSR.ReplyObject = False
            End If

            ' Reached both after a rebuild and when the table was already current, so every
            ' successful path caches the name; failures return earlier and leave it uncached.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return xSR
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query into a lookup model. It reads columns by name, so it
    ''' depends on LookupSQL selecting all columns. The GUID text columns go through Guid.Parse,
    ''' which throws on text that is not a GUID; the lookup methods catch that and return it as an
    ''' error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationCategoryResponseModel
        Dim m As New LKVisionObservationCategoryResponseModel
        m.VisionObservationCategoryResponse = Guid.Parse(sdr("VisionObservationCategoryResponse"))
        m.VisionObservationCategory = Guid.Parse(sdr("VisionObservationCategory"))
        ' The section response column is nullable in the schema, so it goes through the shared
        ' nullable reader rather than Guid.Parse.
        m.VisionObservationSectionResponse = ReadSQLiteNullable(Of Guid)(sdr("VisionObservationSectionResponse"), "Guid")
        ' Visual Basic's implicit conversion turns the stored tinyint into the model property's
        ' type.
        m.NoOfQuestionsAnswered = sdr("NoOfQuestionsAnswered")
        Return m
    End Function
    ''' <summary>
    ''' Returns the unfiltered select over the chosen table; every lookup appends its own where
    ''' clause, RecordDeleted filter and sort order to this text.
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " + TableName & ""
    End Function

    ''' <summary>
    ''' Remote paging query: the three values go into the query string, and the inherited
    ''' GetListAsync sends them to the GetVisionObservationCategoryResponseListAsync route. Booleans
    ''' render as True or False, so IncludeArchive=True&amp;Offset=0&amp;Take=50 is a typical
    ''' result.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))
        Dim Params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record from the bare VisionObservationCategoryResponse route; the GUID renders
    ''' in its default hyphenated 32-digit form.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationCategoryResponseModel))
        Dim Params = $"VisionObservationCategoryResponse={VisionObservationCategoryResponse}"
        Return Await GetAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote list filtered by parent section response. The route repeats the method name, which is
    ''' the pattern every remote list query here follows.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseByVisionObservationSectionResponseAsync(VisionObservationSectionResponse As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))
        Dim Params = $"VisionObservationSectionResponse={VisionObservationSectionResponse}"
        Return Await GetListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseByVisionObservationSectionResponseAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote list filtered by category, built the same way as the section response query.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseByVisionObservationCategoryAsync(VisionObservationCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))
        Dim Params = $"VisionObservationCategory={VisionObservationCategory}"
        Return Await GetListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseByVisionObservationCategoryAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Combines both filters as two ampersand-joined parameters; it is the remote counterpart of
    ''' the local lookup by section response and category.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse As Guid, VisionObservationCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))
        Dim Params = $"VisionObservationSectionResponse={VisionObservationSectionResponse}&VisionObservationCategory={VisionObservationCategory}"
        Return Await GetListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseByVisionObservationSectionResponseVisionObservationCategoryAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the inherited UpdateAsync and calls AcceptAllChanges only on success. A
    ''' failed send therefore leaves the model's change state as it was, so the model can be sent
    ''' again.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseAsync(VisionObservationCategoryResponseModel As VisionObservationCategoryResponseModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", VisionObservationCategoryResponseModel, UseMaster).ConfigureAwait(False)
        If cmd.Success = True Then
            VisionObservationCategoryResponseModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Batch form of the single update that sends only models carrying changes.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseListAsync(VisionObservationCategoryResponseModels As List(Of VisionObservationCategoryResponseModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list short-circuits to a new reply without any server call.
        If VisionObservationCategoryResponseModels.Count > 0 Then
            ' Keeps models that are added, modified or deleted; of five models with two edited and
            ' one deleted, three are sent. Because Or does not short-circuit, both checks run for
            ' every model.
            Dim ValidatedModels = VisionObservationCategoryResponseModels.Where(Function(m) m.IsAddedOrModified() = True Or m.IsDeleted() = True).ToList
            Dim cmd = Await UpdateListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", ValidatedModels, UseMaster).ConfigureAwait(False)
            If cmd.Success = True Then
                ' Only the models actually sent are accepted; the filtered-out ones reported
                ' neither added, modified nor deleted.
                For Each m In ValidatedModels
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' Pulls server records changed since LastSyncDateTime, in pages of Take rows starting at
    ''' Offset, after making sure the local table exists.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationCategoryResponseModel))
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If vr.Success = True Then
            ' vr.ReplyObject passes on whether the local table already existed (True) or was just
            ' created (False).
            Return Await GetToSyncAsync(Of syncVisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", vr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' The validation error is copied into a list reply of the expected type, so the caller
            ' receives the same reply shape on success or failure.
            Dim SR As New ServerLKModelListReplyContext(Of syncVisionObservationCategoryResponseModel)
            SR.SetError(vr.ErrorContext, "")
            Return SR
        End If
    End Function

    ''' <summary>
    ''' Single-record form: wraps the model in a one-item list and defers to the list method, so
    ''' both paths share validation, insert-or-update logic and error handling.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseToSyncAsync(RecordInSync As Boolean, syncVisionObservationCategoryResponseModel As syncVisionObservationCategoryResponseModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateVisionObservationCategoryResponseListToSyncAsync(RecordInSync, New List(Of syncVisionObservationCategoryResponseModel) From {syncVisionObservationCategoryResponseModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes server records into the local table, updating a row whose key already exists and
    ''' inserting otherwise. RecordInSync chooses the timestamps. True clears ModifiedDateTime and
    ''' stamps LastSyncDateTime with the current time. False stamps ModifiedDateTime with the
    ''' current time and keeps the model's LastSyncDateTime. Processing stops at the first failing
    ''' row and returns its error with the command text; rows before it have already been written.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationCategoryResponseModels As List(Of syncVisionObservationCategoryResponseModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' As in every local method, validation runs first, and its error is converted to a plain
        ' reply.
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If vr.Success = False Then Return vr.ToServerReplyContext

        'Update record in local database if it exists
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' The three commands are built once with fixed SQL and reused for every model; each
        ' iteration clears and refills the parameters of the command it runs.
        Dim CheckCMD As New SqliteCommand("Select [VisionObservationCategoryResponse] from " & TableName & " where VisionObservationCategoryResponse = @VisionObservationCategoryResponse", LocalDatabase.LocalDatabaseConnection)
        CheckCMD.CommandType = System.Data.CommandType.Text

        ' The key appears in both the Set list and the Where clause with the same value, so it is
        ' rewritten unchanged. RecordDeleted is not in the Set list, so a row already marked
        ' deleted keeps that mark after an update.
        Dim UpdateCMD As New SqliteCommand("Update " & TableName & " " &
                                         "Set [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse," &
                                "[VisionObservationCategory] = @VisionObservationCategory," &
                                "[VisionObservationSectionResponse] = @VisionObservationSectionResponse," &
                                "[NoOfQuestionsAnswered] = @NoOfQuestionsAnswered," &
                                         "[ModifiedDateTime] = @ModifiedDateTime, " &
                                         "[LastSyncDateTime] = @LastSyncDateTime " &
                                         "Where " & " [VisionObservationCategoryResponse]= @VisionObservationCategoryResponse", LocalDatabase.LocalDatabaseConnection)
        UpdateCMD.CommandType = System.Data.CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        Dim InsertCMD As New SqliteCommand("Insert into " & TableName & "([VisionObservationCategoryResponse],[VisionObservationCategory],[VisionObservationSectionResponse],[NoOfQuestionsAnswered],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " &
                                        "(@VisionObservationCategoryResponse,@VisionObservationCategory,@VisionObservationSectionResponse,@NoOfQuestionsAnswered,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCMD.CommandType = System.Data.CommandType.Text

        ' Returned unchanged when every model is written; only the catch blocks alter it.
        Dim ServerReply As New ServerReplyContext

        Try
            ' Models are processed in list order, and each write is awaited before the next, so no
            ' later model is written after an earlier failure.
            For Each m In syncVisionObservationCategoryResponseModels
                Dim HasRows As Boolean = False
                'If the LocalDatabase was just created there is no need to check if the record already exists.
                If LocalDatabase.IsNewDatabase Then
                    ' When LocalDatabase reports a new database, every model goes to the insert
                    ' command without a check query. In that case a key repeated in the list hits
                    ' the primary key constraint and stops the loop.
                    HasRows = False
                Else
                    CheckCMD.Parameters.Clear()
                    CheckCMD.Parameters.AddWithValue("@VisionObservationCategoryResponse", m.VisionObservationCategoryResponse.ToString)
                    Try
                        Using sdr = Await CheckCMD.ExecuteReaderAsync
                            ' Draining the reader sets HasRows on any returned row; because the
                            ' key is the primary key, there is at most one.
                            Do While sdr.Read
                                HasRows = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A check failure returns at once with the check command's text attached,
                        ' before any write for this model.
                        Dim xEx As Exception = ex
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckCMD)
                        Return ServerReply
                    End Try
                End If

                If HasRows = True Then
                    UpdateCMD.Parameters.Clear()
                    Try
                        UpdateCMD.Parameters.AddWithValue("@VisionObservationCategoryResponse", m.VisionObservationCategoryResponse.ToString)
                        UpdateCMD.Parameters.AddWithValue("@VisionObservationCategory", m.VisionObservationCategory.ToString)
                        UpdateCMD.Parameters.AddWithValue("@VisionObservationSectionResponse", SetSQLiteNullable(m.VisionObservationSectionResponse, "Guid"))
                        UpdateCMD.Parameters.AddWithValue("@NoOfQuestionsAnswered", m.NoOfQuestionsAnswered)
                        ' Example at 14:05:59 with RecordInSync True: ModifiedDateTime becomes
                        ' null and LastSyncDateTime becomes text ending in 14:05, with the seconds
                        ' dropped. With False, ModifiedDateTime gets that text, and
                        ' LastSyncDateTime is the model's value formatted the same way.
                        If RecordInSync = True Then
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await UpdateCMD.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Dim xEx As Exception = ex
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                        Return ServerReply
                    End Try
                Else
                    Try
                        InsertCMD.Parameters.Clear()
                        InsertCMD.Parameters.AddWithValue("@VisionObservationCategoryResponse", m.VisionObservationCategoryResponse.ToString)
                        InsertCMD.Parameters.AddWithValue("@VisionObservationCategory", m.VisionObservationCategory.ToString)
                        InsertCMD.Parameters.AddWithValue("@VisionObservationSectionResponse", SetSQLiteNullable(m.VisionObservationSectionResponse, "Guid"))
                        InsertCMD.Parameters.AddWithValue("@NoOfQuestionsAnswered", m.NoOfQuestionsAnswered)
                        If RecordInSync = True Then
                            ' The insert uses the same timestamp rule as the update branch, so a
                            ' row's sync state does not depend on whether it already existed.
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await InsertCMD.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Dim xEx As Exception = ex
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCMD)
                        Return ServerReply
                    End Try

                End If
            Next
        Catch ex As Exception
            ' Catches anything outside the per-command handlers, such as a null list, and records
            ' the connection string instead of a command.
            Dim xEx As Exception = ex
            ServerReply.Success = False
            ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ServerReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' The Finally block disposes all three commands on every exit, including the early
            ' returns from the inner catch blocks.
            CheckCMD.Dispose()
            UpdateCMD.Dispose()
            InsertCMD.Dispose()
        End Try
        Return ServerReply
    End Function

    ''' <summary>
    ''' Removes one record locally. With RecordInSync True the row is deleted outright. With False
    ''' it is only flagged RecordDeleted = 1, so lookups hide it while the row remains.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryResponseToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryResponse As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If vr.Success = False Then Return vr.ToServerReplyContext

        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim ServerReply As New ServerReplyContext

        If RecordInSync = True Then
            Dim UpdateCMD As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse", LocalDatabase.LocalDatabaseConnection)
            Using UpdateCMD
                UpdateCMD.CommandType = System.Data.CommandType.Text
                Try
                    UpdateCMD.Parameters.AddWithValue("@VisionObservationCategoryResponse", VisionObservationCategoryResponse.ToString)
                    Await UpdateCMD.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        Else
            Dim UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse", LocalDatabase.LocalDatabaseConnection)
            Using UpdateCMD
                UpdateCMD.CommandType = System.Data.CommandType.Text
                Try
                    UpdateCMD.Parameters.AddWithValue("@VisionObservationCategoryResponse", VisionObservationCategoryResponse.ToString)
                    Await UpdateCMD.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        End If
        ' Unlike the insert-or-update method, errors here do not return early; the reply reaches
        ' this final Return with Success set to False.
        Return ServerReply
    End Function

    ''' <summary>
    ''' List form of the delete, using one statement with an In list instead of one command per
    ''' GUID.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationCategoryResponseGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If vr.Success = False Then Return vr.ToServerReplyContext

        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim SQLWhere As String = ""
        ' Builds the In list from each GUID's default text form, quoted and comma-separated: two
        ' GUIDs a and b give 'a','b'. A GUID with no matching row simply matches nothing.
        For Each ID In syncVisionObservationCategoryResponseGuids
            If SQLWhere <> "" Then SQLWhere &= ","
            SQLWhere &= "'" & ID.ToString & "'"
        Next

        Dim ServerReply As New ServerReplyContext

        If RecordInSync = True Then
            ' RecordInSync True removes the listed rows outright, and False marks them deleted,
            ' the same split as the single delete.
            Dim UpdateCMD As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategoryResponse] In (" & SQLWhere & ")", LocalDatabase.LocalDatabaseConnection)
            Using UpdateCMD
                UpdateCMD.CommandType = System.Data.CommandType.Text
                Try
                    Await UpdateCMD.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        Else
            Dim UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategoryResponse] In (" & SQLWhere & ")", LocalDatabase.LocalDatabaseConnection)
            Using UpdateCMD
                UpdateCMD.CommandType = System.Data.CommandType.Text
                Try
                    Await UpdateCMD.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        End If
        Return ServerReply
    End Function

    '==========================================
    'Look up Functions

    Public Async Function VisionObservationCategoryResponseLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        ' Reads local rows not marked deleted, optionally narrowed by a caller-supplied predicate.
        ' The predicate is raw SQL text and must use this table's column names.
        Dim xSR As New ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel)

        ' Validation runs first; on failure the branch at the end copies its error, and no query
        ' runs.
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        'Get Server Table Name
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        If vr.Success Then
            Dim SQL As String = ""
            ' A non-empty inherited sort order wins; otherwise rows sort by category, qualified
            ' with the table name.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".VisionObservationCategory"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an Or inside it cannot bypass the
                ' RecordDeleted filter: with predicate A or B, the SQL reads where (A or B) and
                ' ...RecordDeleted = 0 followed by the sort order.
                SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            ' The Using block disposes the command on both the normal return and the error return
            ' inside the Try.
            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Each row is mapped by ReadLookup, so a malformed GUID in any row
                            ' aborts the read. The reply then comes back as an error that still
                            ' holds the rows already added.
                            xSR.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return xSR
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    xSR.Success = False
                    xSR.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    xSR.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return xSR
                End Try
            End Using
        Else
            xSR.Success = False
            xSR.ErrorContext = vr.ErrorContext
        End If
        Return xSR
    End Function

    ''' <summary>
    ''' Reads a single record by key, ignoring rows marked deleted.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If vr.Success = False Then
            Dim ErrorReply As New ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel)
            ErrorReply.Success = False
            ErrorReply.ErrorContext = vr.ErrorContext
            Return ErrorReply
        End If
        'Get Server Table Name
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim SR As New ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel)
        ' The filter uses the primary key and RecordDeleted = 0, so zero or one row comes back.
        ' With zero rows, SR.Model is never assigned, and the reply is returned without any error
        ' being set.
        Using cmd As New SqliteCommand(LookupSQL(UseMasterDatabase) & " where VisionObservationCategoryResponse = @VisionObservationCategoryResponse and " & TableName & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = System.Data.CommandType.Text
                cmd.Parameters.AddWithValue("@VisionObservationCategoryResponse", ID.ToString)
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        SR.Model = ReadLookup(sdr)
                    Loop
                End Using
                Return SR
            Catch ex As Exception
                Dim xEx As Exception = ex
                SR.Success = False
                SR.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SR.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return SR
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists non-deleted rows for one section response, sorted by the inherited order or else by
    ''' category. Its reply type is the list reply used by the remote queries, not the lookup list
    ''' reply.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationSectionResponseAsync(VisionObservationSectionResponse As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim xSR As New ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel)

        Dim vr = ValidateLocalTable(UseMasterDatabase)
        'Get Server Table Name
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase Then TableName = TableName & "Master"
        If vr.Success Then
            Dim SQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategory"
            SQL = LookupSQL(UseMasterDatabase)
            ' The id is passed as a parameter in its default text form, the same form the ToSync
            ' methods store, so the comparison is an exact text match.
            SQL = SQL & " where VisionObservationSectionResponse = @VisionObservationSectionResponse and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    cmd.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            xSR.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return xSR
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    xSR.Success = False
                    xSR.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    xSR.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return xSR
                End Try
            End Using
        Else
            xSR.Success = False
            xSR.ErrorContext = vr.ErrorContext
        End If
        Return xSR
    End Function

    ''' <summary>
    ''' Same as the section response lookup but filtered by category. All returned rows share one
    ''' category, so the default sort by category does not distinguish between them.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationCategoryAsync(VisionObservationCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim xSR As New ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel)

        Dim vr = ValidateLocalTable(UseMasterDatabase)
        'Get Server Table Name
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase Then TableName = TableName & "Master"
        If vr.Success Then
            Dim SQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategory"
            SQL = LookupSQL(UseMasterDatabase)
            SQL = SQL & " where VisionObservationCategory = @VisionObservationCategory and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    cmd.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            xSR.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return xSR
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    xSR.Success = False
                    xSR.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    xSR.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return xSR
                End Try
            End Using
        Else
            xSR.Success = False
            xSR.ErrorContext = vr.ErrorContext
        End If
        Return xSR
    End Function

    ''' <summary>
    ''' Intersects both filters, so both must match; the RecordDeleted check still applies outside
    ''' the parenthesised pair.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse As Guid, VisionObservationCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim xSR As New ServerModelListReplyContext(Of LKVisionObservationCategoryResponseModel)

        Dim vr = ValidateLocalTable(UseMasterDatabase)
        'Get Server Table Name
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        If UseMasterDatabase Then TableName = TableName & "Master"
        If vr.Success Then
            Dim SQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategory"
            SQL = LookupSQL(UseMasterDatabase)
            SQL = SQL & " where (VisionObservationSectionResponse = @VisionObservationSectionResponse and VisionObservationCategory = @VisionObservationCategory) and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    cmd.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                    cmd.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            xSR.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return xSR
                Catch ex As Exception
                    Dim xEx As Exception = ex
                    xSR.Success = False
                    xSR.ErrorContext = GetErrorContext(xEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    xSR.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return xSR
                End Try
            End Using
        Else
            xSR.Success = False
            xSR.ErrorContext = vr.ErrorContext
        End If
        Return xSR
    End Function

End Class
