' Keeps a local SQLite table of TortenixForm records in step with a remote API and serves lookup
' lists from that table. Remote reads and updates go through inherited helpers (GetListAsync,
' GetAsync, GetObjectAsync, UpdateAsync, GetToSyncAsync), named by route. Each method that touches
' the local table first calls ValidateLocalTable, which builds or rebuilds the table when its
' recorded version is not the current one and then caches the table name. Setting
' UseMasterDatabase (or UseMaster) routes every local statement to the table name with "Master"
' appended. Sync writes mark each row either as in sync or as locally modified, and the lookups
' skip rows flagged RecordDeleted.
Imports System.Text
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Public Class TortenixFormProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no API key; callers either use the other overload or assign APIKey afterwards.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists at schema version CurrentVersion. ReplyObject is True when
    ''' the table was already valid and False when it has just been created or rebuilt; on failure
    ''' Success is False and the error comes from the failing step. For example, a table recorded at
    ''' version 1 is dropped, recreated, its tblSyncTables row is updated to 2, and the call returns
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim RC As New ServerObjectReplyContext(Of Boolean)
        RC.ReplyObject = True
        Dim SQL As StringBuilder
        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        ' Names already validated in this LocalDatabase skip every check and report True, so the
        ' version query runs at most once per table name on success.
        If (LocalDatabase.ValidatedObjectList.Contains(TableName)) Then Return RC
        ' Any stored version different from this value makes the table be dropped and rebuilt,
        ' which discards its local rows, so raise it whenever the CREATE statement below changes.
        Dim CurrentVersion As Integer = 2
        ' A version of -1 is handled below as "no row in tblSyncTables yet", so the version is
        ' inserted rather than updated.
        Dim VersionRC = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If Not (VersionRC.Success) Then
            Return VersionRC.asServerObjectReplyContext(False)
        End If
        Dim TableExistsRC = LocalDatabase.TableExists(TableName)
        If Not TableExistsRC.Success Then Return TableExistsRC
        ' The table is treated as valid only if it exists and its recorded version matches; either
        ' condition failing leads to a rebuild.
        Dim TableExistsResult As Boolean = (TableExistsRC.ReplyObject AndAlso VersionRC.ReplyObject = CurrentVersion)

        If Not (TableExistsResult) Then
            ' The drop runs only when the table exists. A version row can exist without a table,
            ' and in that case the code goes straight to CREATE.
            If TableExistsRC.ReplyObject Then
                Dim DropSQLRC = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If Not (DropSQLRC.Success) Then
                    RC.Success = False
                    RC.ErrorContext = DropSQLRC.ErrorContext
                    Return RC
                End If
            End If
            SQL = New StringBuilder()
            SQL.AppendLine("CREATE TABLE " & TableName & "(")
            ' The key is stored as text in Guid string form. The parameters below write
            ' Model.TortenixForm.ToString, and ReadLookup parses it back with Guid.Parse.
            SQL.AppendLine("  [TortenixForm] [text]  Not NULL Primary Key, ")
            SQL.AppendLine("  [TortenixFormDsc] [nvarchar]  Not NULL, ")
            SQL.AppendLine("  [TortenixFormCSS] [nvarchar]  Not NULL, ")
            SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
            ' Soft-delete flag. DeleteTortenixForm*ToSyncAsync sets it to 1 when the record is not
            ' in sync, the lookups only return rows where it is 0, and inserts start it at 0.
            SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim CreateSQLRC = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
            If Not (CreateSQLRC.Success) Then
                RC.Success = False
                RC.ErrorContext = CreateSQLRC.ErrorContext
                Return RC
            End If

            ' A missing version entry gets a new row and an existing one is updated, so
            ' tblSyncTables keeps one version row per table name.
            If VersionRC.ReplyObject = -1 Then
                CreateSQLRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersion & ")")
                If Not (CreateSQLRC.Success) Then
                    RC.Success = False
                    RC.ErrorContext = CreateSQLRC.ErrorContext
                    Return RC
                End If
            Else
                CreateSQLRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion & " where TableName = '" & TableName & "'")
                If Not (CreateSQLRC.Success) Then
                    RC.Success = False
                    RC.ErrorContext = CreateSQLRC.ErrorContext
                    Return RC
                End If
            End If
            ' Reports that the table is freshly built. GetTortenixFormToSyncAsync forwards this
            ' flag to GetToSyncAsync.
            RC.ReplyObject = False
        End If
        ' Reached only when every step succeeded. Plain and Master names are cached separately, so
        ' each is validated on its own first use.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return RC
    End Function

    ''' <summary>
    ''' Maps the reader's current row to a lookup model using only the key, description, CSS and
    ''' Archive columns. Guid.Parse throws if the stored key text is not a valid Guid, and the
    ''' callers' catch blocks turn that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTortenixFormModel
        Dim Model As New LKTortenixFormModel With {
            .TortenixForm = Guid.Parse(sdr("TortenixForm")),
            .TortenixFormDsc = sdr("TortenixFormDsc"),
            .TortenixFormCSS = sdr("TortenixFormCSS"),
            .Archive = sdr("Archive")
        }
        Return Model
    End Function
    ''' <summary>
    ''' Returns the bare SELECT with no WHERE or ORDER BY. Both lookup methods append their own
    ''' filter, which always includes RecordDeleted = 0.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Load a list of TortenixFormModel objects via Async call
    ''' </summary>
    ''' <param name="IncludeArchive">If true all records included in archive are returned otherwise just unarchived records.</param>
    ''' <param name="Offset">The offset into the record set returned.</param>
    ''' <param name="Take">The number of TortenixFormModel objects  you wish to return.</param>
    ''' <returns>Returns a ModelListReplyContext object  containing TortenixFormModel objects.</returns>
    ''' <remarks>APi Call Uri: ‘TortenixForm/GetTortenixFormListAsync’, Verb: Get</remarks>
    Public Async Function GetTortenixFormListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TortenixFormModel))
        ' Values are interpolated as they are. A Boolean renders as True or False, so
        ' IncludeArchive:=True, Offset:=0, Take:=50 gives "IncludeArchive=True&Offset=0&Take=50".
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of TortenixFormModel)("TortenixForm/GetTortenixFormListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' TortenixFormDependantsMask is passed to the server without being interpreted here.
    ''' </summary>
    Public Async Function GetTortenixFormAsync(TortenixForm As Guid, TortenixFormDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TortenixFormModel))
        Dim QueryString As String = $"TortenixForm={TortenixForm}&TortenixFormDependantsMask={TortenixFormDependantsMask}"
        Return Await GetAsync(Of TortenixFormModel)("TortenixForm", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTortenixFormTortenixFormCSSAsync(TortenixForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim QueryString As String = "TortenixForm=" & TortenixForm.ToString
        Return Await GetObjectAsync(Of String)("TortenixForm/GetTortenixFormTortenixFormCSSAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the whole model to the "TortenixForm" route.
    ''' </summary>
    Public Async Function UpdateTortenixFormAsync(TortenixFormModel As TortenixFormModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync(Of TortenixFormModel)("TortenixForm", TortenixFormModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges is called only after the server reports success; on failure the model
        ' is returned as it was.
        If ReplyContext.Success Then TortenixFormModel.AcceptAllChanges()
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Gets a syncTortenixFormModel list for sync with the tortenix module - uses LastSyncDate.
    ''' </summary>
    ''' <param name="LastSyncDate">The date time of the last sync operation.</param>
    ''' <param name="Offset">The offset into the record set returned.</param>
    ''' <param name="Take">The number of syncTortenixFormModel objects  you wish to return.</param>
    ''' <returns>Returns a ServerLKModelListReplyContext object  containing syncTortenixFormModel objects.</returns>
    Public Async Function GetTortenixFormToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTortenixFormModel))
        ' The table is validated before the remote fetch, so a schema rebuild happens first and
        ' its "freshly built" flag can be passed along.
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidateRC.Success) Then
            Return Await GetToSyncAsync(Of syncTortenixFormModel)("TortenixForm", ValidateRC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReplyContext As New ServerLKModelListReplyContext(Of syncTortenixFormModel)
            ' A validation failure is returned as an error reply and no remote call is made.
            ReplyContext.SetError(ValidateRC.ErrorContext, "")
            Return ReplyContext
        End If
    End Function

    ''' <summary>
    ''' Updates a single syncTortenixForm model.
    ''' </summary>
    Public Async Function UpdateTortenixFormToSyncAsync(RecordInSync As Boolean, syncTortenixFormModel As syncTortenixFormModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it follows exactly the same upsert and
        ' timestamp rules as the list version.
        Return Await UpdateTortenixFormListToSyncAsync(RecordInSync, New List(Of syncTortenixFormModel) From {syncTortenixFormModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. A SELECT on the key decides between UPDATE and
    ''' INSERT. The three commands are built once and reused, with their parameters cleared for each
    ''' row. There is no transaction, so rows written before a failure stay written. A failed select
    ''' or update returns at once, and a failed insert stops the loop; either way the error is in
    ''' the reply.
    ''' </summary>
    Public Async Function UpdateTortenixFormListToSyncAsync(RecordInSync As Boolean, syncTortenixFormModels As List(Of syncTortenixFormModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateRC.Success Then Return ValidateRC.ToServerReplyContext

        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SelectCommand = New SqliteCommand("Select [TortenixForm] from " & TableName & " where TortenixForm = @TortenixForm", LocalDatabase.LocalDatabaseConnection)
        SelectCommand.CommandType = CommandType.Text
        Dim UpdateCommand = New SqliteCommand("Update " & TableName & " Set [TortenixForm] = @TortenixForm,[TortenixFormDsc] = @TortenixFormDsc,[TortenixFormCSS] = @TortenixFormCSS,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TortenixForm]= @TortenixForm", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        ' RecordDeleted is written as 0 only on insert. The UPDATE above leaves it alone, so an
        ' existing soft-deleted row keeps its flag when it is upserted again.
        Dim InsertCommand = New SqliteCommand("Insert into " & TableName & "([TortenixForm],[TortenixFormDsc],[TortenixFormCSS],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TortenixForm,@TortenixFormDsc,@TortenixFormCSS,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text
        Dim ReplyContext = New ServerReplyContext
        Try
            For Each Model In syncTortenixFormModels
                Dim RecordExists As Boolean = False
                ' For a new database the existence check is skipped and every model is inserted.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    SelectCommand.Parameters.Clear()
                    SelectCommand.Parameters.AddWithValue("@TortenixForm", Model.TortenixForm.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync()
                            ' The reader is drained; any returned row means the key is already
                            ' present.
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch Ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                        Return ReplyContext
                    End Try
                End If

                If RecordExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@TortenixForm", Model.TortenixForm.ToString)
                        UpdateCommand.Parameters.AddWithValue("@TortenixFormDsc", Model.TortenixFormDsc)
                        UpdateCommand.Parameters.AddWithValue("@TortenixFormCSS", Model.TortenixFormCSS)
                        UpdateCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                        ' In sync means ModifiedDateTime is null and LastSyncDateTime is now.
                        ' Otherwise ModifiedDateTime is now and the model's own LastSyncDateTime
                        ' is kept. Times are local and cut to the minute by the format, so
                        ' 14:05:59 is stored as 14:05.
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync()
                    Catch Ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return ReplyContext
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@TortenixForm", Model.TortenixForm.ToString)
                        InsertCommand.Parameters.AddWithValue("@TortenixFormDsc", Model.TortenixFormDsc)
                        InsertCommand.Parameters.AddWithValue("@TortenixFormCSS", Model.TortenixFormCSS)
                        InsertCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                        ' Same timestamp rule as the update branch, so an inserted row and an
                        ' updated row end up in the same sync state.
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync()
                    Catch Ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' Unlike the select and update failures, this leaves the loop and falls
                        ' through to the final Return. The Finally block runs in both cases.
                        Exit For
                    End Try
                End If
            Next
        Catch Ex As Exception
            ' Catches failures outside the per-row try blocks, such as enumerating a null list,
            ' and attaches the connection string as context.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the reused
            ' commands are always disposed.
            SelectCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' For a record in sync the row is removed outright. Otherwise it is only flagged RecordDeleted
    ''' = 1, so it stays in the table but disappears from lookups. An unknown key affects no rows
    ''' and still reports success.
    ''' </summary>
    Public Async Function DeleteTortenixFormToSyncAsync(RecordInSync As Boolean, TortenixForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateRC.Success Then Return ValidateRC.ToServerReplyContext

        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReplyContext = New ServerReplyContext
        If RecordInSync Then
            Dim DeleteCommand = New SqliteCommand($"Delete from {TableName} where [TortenixForm] = @TortenixForm", LocalDatabase.LocalDatabaseConnection)
            Using DeleteCommand
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@TortenixForm", TortenixForm.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch Ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Dim MarkDeleteCommand = New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TortenixForm] = @TortenixForm", LocalDatabase.LocalDatabaseConnection)
            Using MarkDeleteCommand
                MarkDeleteCommand.CommandType = CommandType.Text
                Try
                    MarkDeleteCommand.Parameters.AddWithValue("@TortenixForm", TortenixForm.ToString)
                    Await MarkDeleteCommand.ExecuteNonQueryAsync()
                Catch Ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(MarkDeleteCommand)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Same delete-or-flag rule as the single-record version, applied to many keys in one
    ''' statement. Each Guid is quoted and joined, so two ids produce IN ('id1','id2'). Guid text
    ''' holds only hex digits and hyphens, which is why the values are inlined rather than bound as
    ''' parameters.
    ''' </summary>
    Public Async Function DeleteTortenixFormListToSyncAsync(RecordInSync As Boolean, syncTortenixFormGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateRC.Success Then Return ValidateRC.ToServerReplyContext

        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        Dim GuidCSV = ""
        For Each ID In syncTortenixFormGuids
            If GuidCSV <> "" Then GuidCSV &= ","
            GuidCSV &= "'" & ID.ToString & "'"
        Next

        Dim ReplyContext = New ServerReplyContext
        If RecordInSync Then
            ' Only Success and ErrorContext signal the outcome; the count of affected rows is not
            ' returned.
            Dim DeleteCommand = New SqliteCommand($"Delete from {TableName} where [TortenixForm] In ({GuidCSV})", LocalDatabase.LocalDatabaseConnection)
            Using DeleteCommand
                DeleteCommand.CommandType = CommandType.Text
                Try
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch Ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Dim MarkDeleteCommand = New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TortenixForm] In ({GuidCSV})", LocalDatabase.LocalDatabaseConnection)
            Using MarkDeleteCommand
                MarkDeleteCommand.CommandType = CommandType.Text
                Try
                    Await MarkDeleteCommand.ExecuteNonQueryAsync()
                Catch Ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(MarkDeleteCommand)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns every row that is not soft-deleted, optionally narrowed by Predicate. Predicate is
    ''' inserted verbatim as SQLite text and wrapped in parentheses, so an OR inside it cannot
    ''' bypass the RecordDeleted filter. For example, Predicate "Archive = 0" gives "Select * from
    ''' tblTortenixForm where (Archive = 0) and tblTortenixForm.RecordDeleted = 0 order by
    ''' tblTortenixForm.TortenixFormDsc".
    ''' </summary>
    Public Async Function TortenixFormLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTortenixFormModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKTortenixFormModel)
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        If (ValidateRC.Success) Then
            Dim SQL As String = ""
            ' A non-empty value is appended as it is after the filter, so it must be a complete
            ' ORDER BY clause. Only an empty value falls back to sorting by description.
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & TableName & ".TortenixFormDsc"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Dim SQLCommand = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            Using SQLCommand
                Try
                    SQLCommand.CommandType = CommandType.Text
                    Dim sdr As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    Using sdr
                        Do While sdr.Read
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return ReplyContext
                Catch Ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
                    Return ReplyContext
                End Try
            End Using
        Else
            ' Any validation failure is returned with an empty list.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateRC.ErrorContext
            Return ReplyContext
        End If
    End Function

    ''' <summary>
    ''' Returns the single non-deleted row with this key. If no row matches, or the row is
    ''' soft-deleted, Model is left unset and Success is untouched, so callers must check Model as
    ''' well as Success.
    ''' </summary>
    Public Async Function TortenixFormLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTortenixFormModel))
        Dim ValidateRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateRC.Success Then Return New ServerLKModelReplyContext(Of LKTortenixFormModel) With {.Success = False, .ErrorContext = ValidateRC.ErrorContext}
        Dim TableName = "tblTortenixForm"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKTortenixFormModel)
        ' The Guid fills {0}, producing "... where TortenixForm = '<guid text>' and
        ' tblTortenixForm.RecordDeleted=0". The key is the primary key, so the read loop sees at
        ' most one row.
        Dim SQLCommand = New SqliteCommand(String.Format((LookupSQL(UseMasterDatabase) & " where TortenixForm = '{0}' and " & TableName & ".RecordDeleted=0 "), ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using SQLCommand
            Try
                SQLCommand.CommandType = System.Data.CommandType.Text
                Dim sdr As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                Using sdr
                    Do While sdr.Read
                        ReplyContext.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch Ex As Exception
                ' A read or parse error leaves Model unset and records the failing command text in
                ' the reply.
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using
        Return ReplyContext
    End Function
End Class
