' Keeps a local SQLite copy of venue rooms in step with a remote service and serves lookups from
' that copy. The remote list, get and update calls pass straight to the base proxy. Every
' local-table method first calls ValidateLocalTable, which creates or rebuilds tblVenueRoom (or
' tblVenueRoomMaster) and records its schema version in tblSyncTables. The sync methods then write
' rows using GUIDs stored as text. The lookups read back only rows whose RecordDeleted flag is 0,
' so soft-deleted rows stay hidden until a later hard delete removes them.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Public Class VenueRoomProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves APIKey unset, so any key the base proxy needs has to be assigned before remote calls
    ''' are made.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey property for the base proxy's remote calls.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region " Local Database Commands "
    ''' <summary>
    ''' Makes sure the local table exists with schema version 3 and returns ReplyObject True if it
    ''' was already in place, or False if it was created or rebuilt during this call. A table name
    ''' already in LocalDatabase.ValidatedObjectList skips all checks and returns True, so the
    ''' database is queried at most once per table name while that list keeps its entries.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cmd As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblVenueRoom"

        ' Master mode uses a separate table, tblVenueRoomMaster, with the same schema and version
        ' handling.
        If UseMasterDatabase Then TableName = TableName & "Master"

        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then

            ' Bumping this value forces every existing local table to be dropped and recreated on
            ' its next validation; the literal 3 in the tblSyncTables insert and update below must
            ' be changed to match.
            Dim VersionNo As Integer = 3
            Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If LocalVersionNo.Success = False Then
                ' A failed version lookup is passed back with ReplyObject False and stops
                ' validation before any table is touched.
                cmd = LocalVersionNo.asServerObjectReplyContext(False)
                Return cmd
            End If

            Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If TableExistsReply.Success = False Then Return TableExistsReply

            ' Rebuild happens when the stored version differs or the table is missing. For
            ' example, stored version 2 with the table present drops and recreates it; stored
            ' version 3 with the table present does nothing and leaves ReplyObject True.
            If LocalVersionNo.ReplyObject <> VersionNo OrElse TableExistsReply.ReplyObject = False Then

                'Drop existing Table
                If TableExistsReply.ReplyObject = True Then
                    ' Dropping discards every local row, so after a version change the data must
                    ' be pulled again from the server.
                    Dim ExecuteReply As ServerReplyContext
                    ExecuteReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If ExecuteReply.Success = False Then
                        cmd.Success = ExecuteReply.Success
                        cmd.ErrorContext = ExecuteReply.ErrorContext
                        Return cmd
                    End If
                End If
                ' RecordDeleted is NOT NULL with no default, so every insert must supply it; the
                ' sync insert passes 0.
                Dim SQLBuilder As New Text.StringBuilder
                'create Table
                SQLBuilder.AppendLine("CREATE TABLE " & TableName & "(")
                ' GUID keys are stored as text, which is why every writer calls Guid.ToString and
                ' ReadLookup calls Guid.Parse.
                SQLBuilder.AppendLine("  [VenueRoom] [text]  Not NULL Primary Key, ")
                SQLBuilder.AppendLine("  [VenueId] [text]  Not NULL, ")
                SQLBuilder.AppendLine("  [RoomDsc] [nvarchar]  Not NULL, ")
                SQLBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")

                SQLBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQLBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(SQLBuilder.ToString)
                If CreateReply.Success = False Then
                    cmd.Success = CreateReply.Success
                    cmd.ErrorContext = CreateReply.ErrorContext
                    Return cmd
                End If

                ' A version of -1 is handled as "no row in tblSyncTables", so a row is inserted;
                ' any other value means a row already exists and is updated to 3.
                If LocalVersionNo.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',3)")
                    If CreateReply.Success = False Then
                        cmd.Success = CreateReply.Success
                        cmd.ErrorContext = CreateReply.ErrorContext
                        Return cmd
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & TableName & "'")
                    If CreateReply.Success = False Then
                        cmd.Success = CreateReply.Success
                        cmd.ErrorContext = CreateReply.ErrorContext
                        Return cmd
                    End If
                End If
                ' False tells callers such as GetVenueRoomToSyncAsync that the table was just
                ' (re)built and is empty.
                cmd.ReplyObject = False

            End If

            ' Only reached on success; any earlier failure returns before this point, so a failed
            ' table is checked again on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")

        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Maps one lookup row to a model. Guid.Parse throws on text that is not a GUID; every caller
    ''' shown runs it inside a Try, so a bad row turns into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVenueRoomModel
        Return New LKVenueRoomModel With {
            .VenueRoom = Guid.Parse(CStr(sdr("VenueRoom"))),
            .VenueId = Guid.Parse(CStr(sdr("VenueId"))),
            .RoomDsc = CStr(sdr("RoomDsc"))
    }
    End Function

    ''' <summary>
    ''' Returns the unfiltered select; callers append their own where clause and sort, so the result
    ''' must end without a clause.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblVenueRoom"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function

#End Region

    ''' <summary>
    ''' Example query string: IncludeArchive=False&amp;Offset=20&amp;Take=10 requests the page of 10
    ''' records starting after the first 20.
    ''' </summary>
    Public Async Function GetVenueRoomListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = Nothing) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of VenueRoomModel))
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of VenueRoomModel)("VenueRoom/GetVenueRoomListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The GUID is placed in the query string with its default hyphenated text form.
    ''' </summary>
    Public Async Function GetVenueRoomAsync(VenueRoom As Guid, Optional UseMaster As Boolean = Nothing) As System.Threading.Tasks.Task(Of ServerModelReplyContext(Of VenueRoomModel))
        Dim QueryString As String = $"VenueRoom={VenueRoom}"
        Return Await MyBase.GetAsync(Of VenueRoomModel)("VenueRoom", QueryString, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so a failed update leaves the
    ''' model's change tracking as it was for a retry.
    ''' </summary>
    Public Async Function UpdateVenueRoomAsync(VenueRoomModel As VenueRoomModel, Optional UseMaster As Boolean = Nothing) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext = (Await MyBase.UpdateAsync(Of VenueRoomModel)("VenueRoom", VenueRoomModel, UseMaster).ConfigureAwait(False))
        If sr.Success = True Then VenueRoomModel.AcceptAllChanges()
        Return sr
    End Function

    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function UpdateVenueRoomListAsync(VenueRoomModels As List(Of VenueRoomModel), Optional UseMaster As Boolean = Nothing) As System.Threading.Tasks.Task(Of ServerReplyContext)
        If VenueRoomModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none are, the server is still
            ' called with an empty list.
            Dim UpdateList As List(Of VenueRoomModel) = VenueRoomModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim sr As ServerReplyContext = (Await MyBase.UpdateListAsync(Of VenueRoomModel)("VenueRoom", UpdateList, UseMaster).ConfigureAwait(False))
            ' Change tracking is cleared only on the models actually sent, and only after a
            ' successful reply.
            If sr.Success = True Then
                For Each mdl In UpdateList
                    mdl.AcceptAllChanges()
                Next
            End If
            Return sr
        Else
            Return New ServerReplyContext
        End If

    End Function


    ''' <summary>
    ''' Validates or builds the local table before asking the server for records changed since
    ''' LastSyncDateTime, paged by Offset and Take.
    ''' </summary>
    Public Async Function GetVenueRoomToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of syncVenueRoomModel))

        Dim Validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validation.Success = True Then
            ' Validation.ReplyObject is passed through, so the base call learns whether the local
            ' table already existed (True) or was just rebuilt (False).
            Return Await MyBase.GetToSyncAsync(Of syncVenueRoomModel)("VenueRoom", Validation.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim cmd As New ServerLKModelListReplyContext(Of syncVenueRoomModel)
            ' The validation error is copied onto an empty list reply, so callers see a failure
            ' instead of an empty page.
            cmd.SetError(Validation.ErrorContext, "")
            Return cmd
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and bulk sync share the same upsert
    ''' path.
    ''' </summary>
    Public Async Function UpdateVenueRoomToSyncAsync(RecordInSync As Boolean, syncVenueRoomModel As syncVenueRoomModel, Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Await UpdateVenueRoomListToSyncAsync(RecordInSync, New List(Of syncVenueRoomModel) From {syncVenueRoomModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each synced model into the local table. A select by key decides between update and
    ''' insert. RecordInSync decides whether the row is marked as in step with the server or as
    ''' locally modified.
    ''' </summary>
    Public Async Function UpdateVenueRoomListToSyncAsync(RecordInSync As Boolean, syncVenueRoomModels As List(Of syncVenueRoomModel), Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim Validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validation.Success = False Then Return Validation.ToServerReplyContext

        'Create SQLiteCommands
        Dim TableName As String = "tblVenueRoom"
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' The three commands are created once and reused for every model; their parameters are
        ' cleared before each use and the commands are disposed in Finally.
        Dim SearchSQLiteCommand As New SqliteCommand("Select [VenueRoom] from " & TableName & " where VenueRoom = @VenueRoom", LocalDatabase.LocalDatabaseConnection)
        SearchSQLiteCommand.CommandType = CommandType.Text
        ' RecordDeleted is not in the update's column list, so updating a row leaves its deleted
        ' flag unchanged.
        Dim UpdateSQLiteCommand As New SqliteCommand("Update " & TableName & " Set [VenueRoom] = @VenueRoom,[VenueId] = @VenueId,[RoomDsc] = @RoomDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VenueRoom]= @VenueRoom", LocalDatabase.LocalDatabaseConnection)
        UpdateSQLiteCommand.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0, so they show up in lookups.
        Dim InsertSQLiteCommand As New SqliteCommand("Insert into " & TableName & "([VenueRoom],[VenueId],[RoomDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VenueRoom,@VenueId,@RoomDsc,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertSQLiteCommand.CommandType = CommandType.Text

        Dim sr As New ServerReplyContext
        Try
            For Each syncVenueRoom In syncVenueRoomModels
                Dim ExistingRecord As Boolean = False
                ' A new database is assumed to be empty, so the existence check is skipped and
                ' every model goes straight to insert.
                If LocalDatabase.IsNewDatabase = False Then
                    'Test to see if record exists in database.
                    SearchSQLiteCommand.Parameters.Clear()
                    SearchSQLiteCommand.Parameters.AddWithValue("@VenueRoom", syncVenueRoom.VenueRoom.ToString)
                    Try
                        ' Any returned row marks the record as existing. The key is the primary
                        ' key, so at most one row can match.
                        Using sdr As SqliteDataReader = Await SearchSQLiteCommand.ExecuteReaderAsync
                            While sdr.Read
                                ExistingRecord = True
                            End While
                        End Using
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchSQLiteCommand)
                        Return sr
                    End Try
                End If
                ' A failed search, update or insert ends the method at the first bad record.
                ' Records handled before it stay written because no transaction wraps the loop.
                If ExistingRecord = True Then
                    'Update Existing Record
                    UpdateSQLiteCommand.Parameters.Clear()
                    Try
                        UpdateSQLiteCommand.Parameters.AddWithValue("@VenueRoom", syncVenueRoom.VenueRoom.ToString)
                        UpdateSQLiteCommand.Parameters.AddWithValue("@VenueId", syncVenueRoom.VenueId.ToString)
                        UpdateSQLiteCommand.Parameters.AddWithValue("@RoomDsc", syncVenueRoom.RoomDsc)

                        ' In-sync rows get a null ModifiedDateTime and the current time as
                        ' LastSyncDateTime. Otherwise ModifiedDateTime is set to now and the
                        ' model's own LastSyncDateTime is kept, which flags the row as changed
                        ' locally.
                        If RecordInSync = True Then
                            UpdateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are written as text to the minute in the yyyy-MM-dd HH:mm
                            ' pattern, so seconds are dropped.
                            UpdateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVenueRoom.LastSyncDateTime))
                        End If

                        Await UpdateSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLiteCommand)
                        Return sr
                    End Try
                Else
                    'Insert New Record
                    Try
                        ' Uses the same parameter rules as the update branch, so inserted and
                        ' updated rows carry identical timestamp semantics.
                        InsertSQLiteCommand.Parameters.Clear()
                        InsertSQLiteCommand.Parameters.AddWithValue("@VenueRoom", syncVenueRoom.VenueRoom.ToString)
                        InsertSQLiteCommand.Parameters.AddWithValue("@VenueId", syncVenueRoom.VenueId.ToString)
                        InsertSQLiteCommand.Parameters.AddWithValue("@RoomDsc", syncVenueRoom.RoomDsc)
                        If RecordInSync = True Then
                            InsertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertSQLiteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertSQLiteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVenueRoom.LastSyncDateTime))
                        End If

                        Await InsertSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For instead of returning, so
                        ' the Finally block disposes the commands before the failed reply is
                        ' returned.
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLiteCommand)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors outside the per-command handlers and attaches the local connection
            ' string to the error context.
            sr.Success = False
            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            sr.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop.
            SearchSQLiteCommand.Dispose()
            UpdateSQLiteCommand.Dispose()
            InsertSQLiteCommand.Dispose()
        End Try
        Return sr

    End Function

    ''' <summary>
    ''' Removes one venue room locally. An in-sync record is deleted outright; otherwise it is only
    ''' flagged with RecordDeleted = 1 so the deletion can still be sent to the server.
    ''' </summary>
    Public Async Function DeleteVenueRoomToSyncAsync(RecordInSync As Boolean, VenueRoom As Guid, Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim Validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validation.Success = False Then Return Validation.ToServerReplyContext

        'Create SQLiteCommands
        Dim TableName As String = "tblVenueRoom"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim sr As New ServerReplyContext

        ' Hard delete: the row disappears entirely, which suits records the server already knows
        ' are deleted.
        If RecordInSync = True Then
            Dim DeleteSQLiteCommand As New SqliteCommand("Delete from " & TableName & " where [VenueRoom] = @VenueRoom", LocalDatabase.LocalDatabaseConnection)
            Using DeleteSQLiteCommand
                DeleteSQLiteCommand.CommandType = CommandType.Text

                Try
                    DeleteSQLiteCommand.Parameters.AddWithValue("@VenueRoom", VenueRoom.ToString)
                    Await DeleteSQLiteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLiteCommand)
                End Try

            End Using
        Else
            ' Soft delete: the row stays but every lookup filters it out because lookups require
            ' RecordDeleted = 0.
            Dim DeleteSQLiteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VenueRoom] = @VenueRoom", LocalDatabase.LocalDatabaseConnection)
            Using DeleteSQLiteCommand
                DeleteSQLiteCommand.CommandType = CommandType.Text

                Try
                    DeleteSQLiteCommand.Parameters.AddWithValue("@VenueRoom", VenueRoom.ToString)
                    Await DeleteSQLiteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLiteCommand)
                End Try

            End Using
        End If
        ' A key that matches no row still returns success, since no exception is raised for zero
        ' affected rows.
        Return sr

    End Function
    ''' <summary>
    ''' Bulk version of the single delete, using one statement with an IN list instead of a command
    ''' per GUID.
    ''' </summary>
    Public Async Function DeleteVenueRoomListToSyncAsync(RecordInSync As Boolean, syncVenueRoomGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim Validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validation.Success = False Then Return Validation.ToServerReplyContext

        'Create SQLiteCommands
        Dim TableName As String = "tblVenueRoom"
        If UseMasterDatabase Then TableName = TableName & "Master"

        ' Builds the IN list as quoted GUID text, for example two GUIDs give 'guid1','guid2'; the
        ' comma is added only after the first item.
        Dim VenueRoomList As String = ""
        For Each syncVenueRoom In syncVenueRoomGuids
            If VenueRoomList <> "" Then VenueRoomList = VenueRoomList & ","
            VenueRoomList = VenueRoomList & "'" & syncVenueRoom.ToString & "'"
        Next
        Dim sr As New ServerReplyContext
        If RecordInSync = True Then
            ' The IN list is concatenated into the statement text, so the command has no
            ' parameters.
            Dim DeleteSQLiteCommand As New SqliteCommand("Delete from " & TableName & " where [VenueRoom] In (" & VenueRoomList & ")", LocalDatabase.LocalDatabaseConnection)
            Using DeleteSQLiteCommand
                DeleteSQLiteCommand.CommandType = CommandType.Text


                Try
                    Await DeleteSQLiteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLiteCommand)
                End Try

            End Using
        Else

            ' Same soft-delete rule as the single-record path, applied to all listed GUIDs at
            ' once.
            Dim DeleteSQLiteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VenueRoom] In (" & VenueRoomList & ")", LocalDatabase.LocalDatabaseConnection)
            Using DeleteSQLiteCommand
                DeleteSQLiteCommand.CommandType = CommandType.Text


                Try
                    Await DeleteSQLiteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQLiteCommand)
                End Try

            End Using
        End If
        Return sr

    End Function

    ''' <summary>
    ''' Returns all non-deleted venue rooms from the local table, optionally filtered by a raw SQL
    ''' predicate and sorted by the base proxy's lookup sort order.
    ''' </summary>
    Public Async Function VenueRoomLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKVenueRoomModel))
        Dim cmd As New ServerLKModelListReplyContext(Of LKVenueRoomModel)

        'Validate Table
        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVenueRoom"
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' On validation failure no query runs and the reply carries the validation error with an
        ' empty ModelList.
        If TableValidation.Success = True Then
            Dim SearchString As String = ""
            'use variable SortOrder for sorting
            Dim SortOrder As String = GetLookupListSortOrder()
            ' The default sort is by VenueId, so rooms of the same venue come back together.
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".VenueId"
            'Non Conflicted Database
            SearchString = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SearchString = SearchString & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so any OR inside it cannot bypass the
                ' deleted filter. For example, VenueId='x' gives "Select * from tblVenueRoom where
                ' (VenueId='x') and tblVenueRoom.RecordDeleted = 0 order by tblVenueRoom.VenueId".
                ' The predicate text is copied as is into the SQL.
                SearchString = SearchString & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Dim SearchCmd As New SqliteCommand(SearchString, LocalDatabase.LocalDatabaseConnection)
            Using SearchCmd
                Try
                    SearchCmd.CommandType = CommandType.Text
                    ' Rows are added as they are read, so a parse failure partway through leaves
                    ' the rows read so far in ModelList alongside the error.
                    Using sdr As SqliteDataReader = Await SearchCmd.ExecuteReaderAsync
                        While sdr.Read
                            cmd.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
                End Try
            End Using
        Else
            cmd.Success = False
            cmd.ErrorContext = TableValidation.ErrorContext
        End If

        Return cmd
    End Function

    ''' <summary>
    ''' Reads one non-deleted venue room by its key from the local table.
    ''' </summary>
    Public Async Function VenueRoomLookupItemAsync(ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As System.Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKVenueRoomModel))

        Dim Validation As ServerObjectReplyContext(Of Boolean) = (ValidateLocalTable(UseMasterDatabase))

        If Validation.Success = True Then
            Dim TableName As String = "tblVenueRoom"
            If UseMasterDatabase Then TableName = TableName & "Master"
            Dim cmd As New ServerLKModelReplyContext(Of LKVenueRoomModel)
            ' String.Format places the GUID text into the quoted {0} slot; a soft-deleted row is
            ' excluded by RecordDeleted=0.
            Dim sqlSearchCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VenueRoom = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Using sqlSearchCommand
                Try
                    sqlSearchCommand.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlSearchCommand.ExecuteReaderAsync
                        ' The key is the primary key, so at most one row is read. If none match,
                        ' Model is left unassigned and the reply still reports success.
                        While sdr.Read
                            cmd.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSearchCommand)
                    Return cmd
                End Try
            End Using

            Return cmd
        Else
            ' A validation failure returns a fresh reply carrying only the validation error.
            Return New ServerLKModelReplyContext(Of LKVenueRoomModel) With {.Success = False, .ErrorContext = Validation.ErrorContext}
        End If
    End Function

End Class
