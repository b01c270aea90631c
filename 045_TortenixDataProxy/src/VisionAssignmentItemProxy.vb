' Keeps a local SQLite table of vision assignment items in step with a remote service and reads
' lookup rows from it. The remote calls build a query string and pass it to the inherited
' GetAsync, GetListAsync, GetObjectAsync, UpdateAsync and UpdateListAsync helpers. The local calls
' all begin with ValidateLocalTable, which creates or rebuilds the table and caches its name once
' it is checked. Sync writes then upsert rows and record sync state in ModifiedDateTime and
' LastSyncDateTime, and deletes either remove rows or set RecordDeleted. Lookups read the rows
' where RecordDeleted is 0 through ReadLookup. Every path picks "tblVisionAssignmentItem" or its
' "Master" copy from the UseMaster flag.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports Tortenix.DataProxy.ProxyHelper
Imports Microsoft.Data.Sqlite

''' <summary>
''' Proxy for one entity, with remote calls that go through the base proxy and local calls that run
''' SQL on LocalDatabase.LocalDatabaseConnection.
''' </summary>
Public Class VisionAssignmentItemProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Keeps the given key in the inherited APIKey member; MyClass makes the assignment go to the
    ''' member as this class sees it, not through an override.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyClass.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already valid and False when this call has just
    ''' created or rebuilt it. Success is False when a version lookup, existence check or SQL step
    ''' fails. In that case the ErrorContext of the failed step is passed on and the name is not
    ''' cached, so the next call tries again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The master and non-master tables are validated apart and cached under their own names.
        Dim TableName As String = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' Cache hit: the table was checked earlier on this LocalDatabase, so no SQL runs and
        ' ReplyObject stays True.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then Return ReplyContext

        ' Schema version of the local table; the code drops and recreates any table whose stored
        ' version differs from this number.
        Dim CurrentVersion As Integer = 3
        ' The stored version comes from tblSyncTables; a value of -1 sends the code to the insert
        ' branch below instead of an update.
        Dim TableVersionctx As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If Not TableVersionctx.Success Then
            ReplyContext = TableVersionctx.asServerObjectReplyContext(False)
            Return ReplyContext
        End If

        Dim TableExists = LocalDatabase.TableExists(TableName)
        ' The existence reply is returned as it stands, so the caller gets its error.
        If Not TableExists.Success Then Return TableExists

        ' Example: stored version 2 against CurrentVersion 3 drops the table, recreates it and
        ' sets the stored version to 3. Stored version 3 with no table only creates it.
        If TableVersionctx.ReplyObject <> CurrentVersion OrElse Not TableExists.ReplyObject Then
            If TableExists.ReplyObject Then
                ' Dropping discards all local rows of the old schema, including changes not yet
                ' synced.
                Dim SqlRctx = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If Not SqlRctx.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = SqlRctx.ErrorContext
                    Return ReplyContext
                End If

            End If
            ' Ids are stored as text, so reads parse them back with Guid.Parse and writes bind
            ' them with ToString.
            Dim SQLComm = New StringBuilder
            SQLComm.AppendLine("CREATE TABLE " & TableName & "(")
            SQLComm.AppendLine("  [VisionAssignmentItem] [text]  Not NULL Primary Key, ")
            SQLComm.AppendLine("  [VisionAssignment] [text]  Not NULL, ")
            SQLComm.AppendLine("  [VisionWorkflowItem] [text]  Not NULL, ")
            SQLComm.AppendLine("  [TortenixFormXML] [nvarchar]  Not NULL, ")
            SQLComm.AppendLine("  [Venue] [nvarchar]  Not NULL, ")
            SQLComm.AppendLine("  [Complete] [bit]  Not NULL, ")
            SQLComm.AppendLine("  [AssignmentDate] [datetime]  NULL, ")
            ' NOT NULL with no default, so every insert in this class writes RecordDeleted as 0
            ' itself.
            SQLComm.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")

            SQLComm.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            SQLComm.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim CreateRctx = LocalDatabase.ExecuteLocalSQL(SQLComm.ToString)
            If Not CreateRctx.Success Then
                ReplyContext.Success = False
                ReplyContext.ErrorContext = CreateRctx.ErrorContext
                Return ReplyContext
            End If

            ' Indexes for the lookup filters below: by workflow item, by assignment, and by both
            ' together.
            SQLComm = New StringBuilder
            SQLComm.AppendLine("CREATE INDEX " & TableName & "_VisionWorkflowItem On " & TableName & " (VisionWorkflowItem)")
            CreateRctx = LocalDatabase.ExecuteLocalSQL(SQLComm.ToString)
            If Not CreateRctx.Success Then
                ReplyContext.Success = False
                ReplyContext.ErrorContext = CreateRctx.ErrorContext
                Return ReplyContext
            End If
            SQLComm = New StringBuilder
            SQLComm.AppendLine("CREATE INDEX " & TableName & "_VisionAssignment On " & TableName & " (VisionAssignment)")
            CreateRctx = LocalDatabase.ExecuteLocalSQL(SQLComm.ToString)
            If Not CreateRctx.Success Then
                ReplyContext.Success = False
                ReplyContext.ErrorContext = CreateRctx.ErrorContext
                Return ReplyContext
            End If
            SQLComm = New StringBuilder
            ' Composite index that matches the combined VisionAssignment and VisionWorkflowItem
            ' filter.
            SQLComm.AppendLine("CREATE INDEX " & TableName & "_VisionAssignmentVisionWorkflowItem On " & TableName & " (VisionAssignment,VisionWorkflowItem)")
            CreateRctx = LocalDatabase.ExecuteLocalSQL(SQLComm.ToString)
            If Not CreateRctx.Success Then
                ReplyContext.Success = False
                ReplyContext.ErrorContext = CreateRctx.ErrorContext
                Return ReplyContext
            End If


            ' A version of -1 means tblSyncTables has no row for this table yet, so one is
            ' inserted; otherwise the existing row gets the new version.
            If TableVersionctx.ReplyObject = -1 Then
                CreateRctx = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersion & ")")
                If Not CreateRctx.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateRctx.ErrorContext
                    Return ReplyContext
                End If
            Else
                CreateRctx = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion & " where TableName = '" & TableName & "'")
                If Not CreateRctx.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateRctx.ErrorContext
                    Return ReplyContext
                End If
            End If
            ' Tells callers the table is new or empty of old rows, for example
            ' GetVisionAssignmentItemToSyncAsync, which passes this on.
            ReplyContext.ReplyObject = False
        End If
        ' The name is cached only after each step has succeeded, so later calls skip validation
        ' until the list is cleared.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The three id columns are text parsed with
    ''' Guid.Parse, which throws on malformed text and so fails the calling lookup. RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not read into the model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionAssignmentItemModel
        Dim mdl As New LKVisionAssignmentItemModel
        mdl.VisionAssignmentItem = System.Guid.Parse(sdr.Item("VisionAssignmentItem"))
        mdl.VisionAssignment = System.Guid.Parse(sdr.Item("VisionAssignment"))
        mdl.VisionWorkflowItem = System.Guid.Parse(sdr.Item("VisionWorkflowItem"))
        mdl.TortenixFormXML = sdr.Item("TortenixFormXML")
        mdl.Venue = sdr.Item("Venue")
        mdl.Complete = sdr.Item("Complete")
        ' AssignmentDate is the only nullable column mapped, so it goes through the helper instead
        ' of a direct cast.
        mdl.AssignmentDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr.Item("AssignmentDate"), "DateTime")
        Return mdl
    End Function

    ''' <summary>
    ''' Base SELECT for every lookup; the callers append their own WHERE and ORDER BY.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function GetVisionAssignmentItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        ' Values are formatted with default ToString, so the Booleans go into the query as True or
        ' False.
        Dim params = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemListAsync", params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Single-item fetch; the base GetAsync is given only the controller name, with the id in
    ''' params.
    ''' </summary>
    Public Async Function GetVisionAssignmentItemAsync(VisionAssignmentItem As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionAssignmentItemModel))
        Dim params = String.Format("VisionAssignmentItem={0}", VisionAssignmentItem)
        Return Await GetAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem", params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentItemByVisionWorkflowItemAsync(VisionWorkflowItem As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim params = String.Format("VisionWorkflowItem={0}", VisionWorkflowItem)
        Return Await GetListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemByVisionWorkflowItemAsync", params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentItemByVisionAssignmentAsync(VisionAssignment As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim params = String.Format("VisionAssignment={0}", VisionAssignment)
        Return Await GetListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemByVisionAssignmentAsync", params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentItemByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment As System.Guid, VisionWorkflowItem As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim params = String.Format("VisionAssignment={0}&VisionWorkflowItem={1}", VisionAssignment, VisionWorkflowItem)
        Return Await GetListAsync(Of VisionAssignmentItemModel)("VisionAssignmentItem/GetVisionAssignmentItemByVisionAssignmentVisionWorkflowItemAsync", params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches only the form XML string for one item and not the whole model.
    ''' </summary>
    Public Async Function GetVisionAssignmentItemTortenixFormXMLAsync(VisionAssignmentItem As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim params = "VisionAssignmentItem=" & VisionAssignmentItem.ToString()
        Return Await GetObjectAsync(Of String)("VisionAssignmentItem/GetVisionAssignmentItemTortenixFormXMLAsync", params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model through the base UpdateAsync.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemAsync(VisionAssignmentItemModel As VisionAssignmentItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rctx = Await UpdateAsync("VisionAssignmentItem", VisionAssignmentItemModel, UseMaster).ConfigureAwait(False)
        ' Change flags are cleared only on success, so a failed model keeps its added, modified or
        ' deleted state and can be sent again.
        If rctx.Success Then
            VisionAssignmentItemModel.AcceptAllChanges()
        End If
        Return rctx
    End Function

    ''' <summary>
    ''' An empty input list makes no remote call and returns a new ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemListAsync(VisionAssignmentItemModels As List(Of VisionAssignmentItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If VisionAssignmentItemModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, UpdateListAsync is
            ' still called with an empty list.
            Dim updatedList = VisionAssignmentItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim rctx = Await UpdateListAsync("VisionAssignmentItem", updatedList, UseMaster).ConfigureAwait(False)
            If rctx.Success Then
                ' AcceptAllChanges runs only for the models that were sent; unchanged ones are
                ' left as they are.
                For Each VisionAssignmentItemModel As VisionAssignmentItemModel In updatedList
                    VisionAssignmentItemModel.AcceptAllChanges()
                Next
            End If
            Return rctx
        End If
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Validates the local table first, so a rebuild happens before any sync rows are fetched.
    ''' </summary>
    Public Async Function GetVisionAssignmentItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionAssignmentItemModel))
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If reply.Success Then
            ' reply.ReplyObject is False right after a create or rebuild, which lets the base call
            ' know the local table is fresh.
            Return Await GetToSyncAsync(Of syncVisionAssignmentItemModel)("VisionAssignmentItem", reply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure an empty list reply is returned that carries the validation
            ' error.
            Dim reply1 = New ServerLKModelListReplyContext(Of syncVisionAssignmentItemModel)()
            reply1.SetError(reply.ErrorContext)
            Return reply1
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch writes share the same upsert
    ''' logic.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentItemModel As syncVisionAssignmentItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateVisionAssignmentItemListToSyncAsync(RecordInSync, New List(Of syncVisionAssignmentItemModel) From {syncVisionAssignmentItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. Three commands are prepared once and reused with
    ''' their parameters cleared for each row. A row is written by UPDATE when its id already exists
    ''' and by INSERT otherwise. RecordInSync picks which of the two timestamp columns marks the row
    ''' as synced or pending. There is no transaction here, so rows written before a failure stay
    ''' written.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentItemListToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentItemModels As List(Of syncVisionAssignmentItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then Return reply.ToServerReplyContext

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim sqlText = "Select [VisionAssignmentItem] from " & TableName & " where VisionAssignmentItem = @VisionAssignmentItem"
        ' Existence check by primary key, used to choose between the update and insert commands.
        Dim sqlCommCheck = New SqliteCommand(sqlText, LocalDatabase.LocalDatabaseConnection)
        sqlCommCheck.CommandType = CommandType.Text

        ' The UPDATE leaves RecordDeleted alone, so a row marked deleted keeps that flag after
        ' being updated.
        sqlText = "Update " & TableName & " Set [VisionAssignmentItem] = @VisionAssignmentItem,[VisionAssignment] = @VisionAssignment,[VisionWorkflowItem] = @VisionWorkflowItem,[TortenixFormXML] = @TortenixFormXML,[Venue] = @Venue,[Complete] = @Complete,[AssignmentDate] = @AssignmentDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionAssignmentItem]= @VisionAssignmentItem"
        Dim sqlCommUpdate = New SqliteCommand(sqlText, LocalDatabase.LocalDatabaseConnection)
        sqlCommUpdate.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        sqlText = "Insert into " & TableName & "([VisionAssignmentItem],[VisionAssignment],[VisionWorkflowItem],[TortenixFormXML],[Venue],[Complete],[AssignmentDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionAssignmentItem,@VisionAssignment,@VisionWorkflowItem,@TortenixFormXML,@Venue,@Complete,@AssignmentDate,@ModifiedDateTime,@LastSyncDateTime,0)"
        Dim sqlCommInsert = New SqliteCommand(sqlText, LocalDatabase.LocalDatabaseConnection)
        sqlCommInsert.CommandType = CommandType.Text

        Dim ReplyContext = New ServerReplyContext
        Try
            For Each model As syncVisionAssignmentItemModel In syncVisionAssignmentItemModels

                Dim ExistsInBase As Boolean = False
                ' On a new database no row can exist yet, so the check query is skipped and every
                ' model is inserted.
                If LocalDatabase.IsNewDatabase Then
                    ExistsInBase = False
                Else
                    sqlCommCheck.Parameters.Clear()
                    sqlCommCheck.Parameters.AddWithValue("@VisionAssignmentItem", model.VisionAssignmentItem.ToString)

                    Try
                        ' Any row returned means the id exists; with a primary key there is at
                        ' most one.
                        Using sdr As SqliteDataReader = Await sqlCommCheck.ExecuteReaderAsync
                            While sdr.Read
                                ExistsInBase = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed check stops the batch at once; the Finally block still disposes
                        ' the three commands.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommCheck)
                        Return ReplyContext
                    End Try
                End If

                If ExistsInBase Then
                    sqlCommUpdate.Parameters.Clear()
                    Try
                        sqlCommUpdate.Parameters.AddWithValue("@VisionAssignmentItem", model.VisionAssignmentItem.ToString)
                        sqlCommUpdate.Parameters.AddWithValue("@VisionAssignment", model.VisionAssignment.ToString)
                        sqlCommUpdate.Parameters.AddWithValue("@VisionWorkflowItem", model.VisionWorkflowItem.ToString)
                        sqlCommUpdate.Parameters.AddWithValue("@TortenixFormXML", model.TortenixFormXML)
                        sqlCommUpdate.Parameters.AddWithValue("@Venue", model.Venue)
                        sqlCommUpdate.Parameters.AddWithValue("@Complete", model.Complete)
                        sqlCommUpdate.Parameters.AddWithValue("@AssignmentDate", ProxyHelper.SetSQLiteNullable(model.AssignmentDate, "DateTime"))
                        ' Synced rows get ModifiedDateTime NULL and LastSyncDateTime now, which
                        ' marks them as matching the server.
                        If RecordInSync Then
                            sqlCommUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlCommUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            ' Local edits stamp ModifiedDateTime now and keep the model's
                            ' LastSyncDateTime, which marks the row as changed since its last
                            ' sync. Example: a call at 14:05:37 local time stores the time part
                            ' 14:05, since the format drops seconds.
                            sqlCommUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlCommUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If

                        Await sqlCommUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommUpdate)
                        Return ReplyContext
                    End Try
                Else
                    Try
                        sqlCommInsert.Parameters.Clear()
                        sqlCommInsert.Parameters.AddWithValue("@VisionAssignmentItem", model.VisionAssignmentItem.ToString)
                        sqlCommInsert.Parameters.AddWithValue("@VisionAssignment", model.VisionAssignment.ToString)
                        sqlCommInsert.Parameters.AddWithValue("@VisionWorkflowItem", model.VisionWorkflowItem.ToString)
                        sqlCommInsert.Parameters.AddWithValue("@TortenixFormXML", model.TortenixFormXML)
                        sqlCommInsert.Parameters.AddWithValue("@Venue", model.Venue)
                        sqlCommInsert.Parameters.AddWithValue("@Complete", model.Complete)
                        sqlCommInsert.Parameters.AddWithValue("@AssignmentDate", ProxyHelper.SetSQLiteNullable(model.AssignmentDate, "DateTime"))
                        ' Same timestamp rule as the update branch: RecordInSync clears
                        ' ModifiedDateTime, and otherwise it marks a pending local change.
                        If RecordInSync Then
                            sqlCommInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlCommInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqlCommInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlCommInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If


                        Await sqlCommInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommInsert)
                        ' An insert failure leaves the loop rather than returning, but the result
                        ' is the same: the error reply is returned once the commands are disposed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers, such as errors while running the
            ' loop, and records the connection string as context.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString

        Finally
            ' Runs on every exit, including the early returns inside the loop, so the reused
            ' commands are always disposed.
            sqlCommCheck.Dispose()
            sqlCommUpdate.Dispose()
            sqlCommInsert.Dispose()
        End Try
        Return ReplyContext
    End Function



    ''' <summary>
    ''' Deletes one local row by id. With RecordInSync it removes the row, and otherwise it only
    ''' sets RecordDeleted = 1, so every lookup skips the row but it stays in the table. A missing
    ''' id changes no rows and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentItemToSyncAsync(RecordInSync As Boolean, VisionAssignmentItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then Return reply.ToServerReplyContext

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReplyContext = New ServerReplyContext
        ' Hard delete: the row is gone from the local table altogether.
        If RecordInSync Then
            Dim sqlComm = New SqliteCommand("Delete from " & TableName & " where [VisionAssignmentItem] = @VisionAssignmentItem", LocalDatabase.LocalDatabaseConnection)

            Using sqlComm
                sqlComm.CommandType = CommandType.Text

                Try
                    sqlComm.Parameters.AddWithValue("@VisionAssignmentItem", VisionAssignmentItem.ToString)
                    Await sqlComm.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
                End Try
            End Using
        Else
            ' Soft delete: the row stays with RecordDeleted = 1 and no longer appears in any
            ' lookup.
            Dim sqlComm = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionAssignmentItem] = @VisionAssignmentItem", LocalDatabase.LocalDatabaseConnection)
            Using sqlComm
                sqlComm.CommandType = CommandType.Text

                Try
                    sqlComm.Parameters.AddWithValue("@VisionAssignmentItem", VisionAssignmentItem.ToString)
                    Await sqlComm.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
                End Try
            End Using

        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Batch form of the delete, using one IN list over all ids instead of one statement per id.
    ''' Errors are caught and returned in the reply, the same as for the single delete.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentItemListToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then Return reply.ToServerReplyContext

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        ' Builds a comma-separated list of quoted ids; for two ids the text is '<id1>','<id2>'.
        ' Guid.ToString gives the same text form that the writes store.
        Dim GuidString = ""
        For Each itemGuid As Guid In syncVisionAssignmentItemGuids
            If GuidString <> "" Then GuidString = GuidString & ","
            GuidString = GuidString & "'" & itemGuid.ToString() & "'"
        Next

        Dim ReplyContext = New ServerReplyContext
        If RecordInSync Then
            ' One statement removes every listed row.
            Dim sqlComm = New SqliteCommand("Delete from " & TableName & " where [VisionAssignmentItem] In (" & GuidString & ")", LocalDatabase.LocalDatabaseConnection)

            Using sqlComm

                sqlComm.CommandType = CommandType.Text

                Try
                    Await sqlComm.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
                End Try
            End Using

        Else
            ' One statement marks every listed row with RecordDeleted = 1.
            Dim sqlComm = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionAssignmentItem] In (" & GuidString & ")", LocalDatabase.LocalDatabaseConnection)

            Using sqlComm

                sqlComm.CommandType = CommandType.Text

                Try
                    Await sqlComm.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
                End Try
            End Using

        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns every row that is not marked deleted, optionally narrowed by an SQL predicate that
    ''' the caller supplies as text. If validation fails, the reply carries the validation error and
    ''' no query runs.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ReplyContext = New ServerLKModelListReplyContext(Of LKVisionAssignmentItemModel)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        If reply.Success Then
            Dim sqlString As String = ""
            ' A sort order from the base proxy wins; the default orders by VisionAssignment,
            ' qualified with the table name.
            Dim sort As String = GetLookupListSortOrder()
            If sort = "" Then
                sort = "order by " & TableName & ".VisionAssignment"
            End If
            sqlString = LookupSQL(UseMasterDatabase)
            ' With no predicate the only filter is RecordDeleted = 0.
            If Predicate = "" Then
                sqlString = sqlString & " where " & TableName & ".RecordDeleted = 0 " & sort
            Else
                ' The predicate is put in parentheses so that an OR inside it cannot get around
                ' the RecordDeleted = 0 filter.
                sqlString = sqlString & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sort
            End If

            Dim sqlComm As New SqliteCommand(sqlString, LocalDatabase.LocalDatabaseConnection)
            Using sqlComm
                Try
                    sqlComm.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped by ReadLookup; a parse error there goes to the
                            ' Catch, and rows added before it stay in ModelList.
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = reply.ErrorContext
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Fetches one row that is not deleted by its id. When there is no match, Model is never
    ''' assigned. Returns early with the validation error if the table check fails.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupItemAsync(ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionAssignmentItemModel))
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then Return New ServerLKModelReplyContext(Of LKVisionAssignmentItemModel) With {.Success = False, .ErrorContext = reply.ErrorContext}

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim ReplyContext = New ServerLKModelReplyContext(Of LKVisionAssignmentItemModel)
        ' The id is put into the SQL text as its standard Guid string, the same form that the sync
        ' writes store.
        Dim sqlComm As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionAssignmentItem = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using sqlComm
            Try
                sqlComm.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                    ' The id is the primary key, so the loop assigns Model at most once.
                    While sdr.Read
                        ReplyContext.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns the rows for one workflow item that are not deleted, by default in VisionAssignment
    ''' order; this filter uses the VisionWorkflowItem index.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupByVisionWorkflowItemAsync(VisionWorkflowItem As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ReplyContext = New ServerModelListReplyContext(Of LKVisionAssignmentItemModel)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = reply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim sqlString As String = ""
        Dim sort As String = GetLookupListSortOrder()
        If sort = "" Then
            ' Unlike the general lookup, this default sort is not qualified with the table name.
            sort = "order by VisionAssignment"
        End If
        sqlString = LookupSQL(UseMasterDatabase)
        ' {0} stays a placeholder here and is filled by String.Format when the command is built.
        sqlString = sqlString & " where VisionWorkflowItem = '{0}' and " & TableName & ".RecordDeleted=0 " & sort

        ' String.Format writes the Guid in its default form, which matches the text stored by
        ' Guid.ToString in the writes.
        Dim sqlComm As New SqliteCommand(String.Format(sqlString, VisionWorkflowItem), LocalDatabase.LocalDatabaseConnection)
        Using sqlComm
            Try
                sqlComm.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                    While sdr.Read
                        ReplyContext.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Same pattern as the workflow item lookup, filtered on VisionAssignment and served by that
    ''' column's index.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupByVisionAssignmentAsync(VisionAssignment As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ReplyContext = New ServerModelListReplyContext(Of LKVisionAssignmentItemModel)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = reply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim sqlString As String = ""
        Dim sort As String = GetLookupListSortOrder()
        If sort = "" Then
            sort = "order by VisionAssignment"
        End If
        sqlString = LookupSQL(UseMasterDatabase)
        ' {0} is filled with the assignment id when the command is built.
        sqlString = sqlString & " where VisionAssignment = '{0}' and " & TableName & ".RecordDeleted=0 " & sort

        Dim sqlComm As New SqliteCommand(String.Format(sqlString, VisionAssignment), LocalDatabase.LocalDatabaseConnection)
        Using sqlComm
            Try
                sqlComm.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                    While sdr.Read
                        ReplyContext.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
            End Try
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns the rows matching both ids that are not deleted; this filter matches the composite
    ''' index built in ValidateLocalTable.
    ''' </summary>
    Public Async Function VisionAssignmentItemLookupByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment As System.Guid, VisionWorkflowItem As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentItemModel))
        Dim ReplyContext = New ServerModelListReplyContext(Of LKVisionAssignmentItemModel)
        Dim reply = ValidateLocalTable(UseMasterDatabase)
        If Not reply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = reply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName = "tblVisionAssignmentItem"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim sqlString As String = ""
        Dim sort As String = GetLookupListSortOrder()
        If sort = "" Then
            sort = "order by VisionAssignment"
        End If
        sqlString = LookupSQL(UseMasterDatabase)
        ' Placeholders {0} and {1} are filled with the assignment and workflow item ids, in that
        ' order, when the command is built.
        sqlString = sqlString & " where (VisionAssignment = '{0}'and VisionWorkflowItem = '{1}') and " & TableName & ".RecordDeleted=0 " & sort

        Dim sqlComm As New SqliteCommand(String.Format(sqlString, VisionAssignment, VisionWorkflowItem), LocalDatabase.LocalDatabaseConnection)
        Using sqlComm
            Try
                sqlComm.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlComm.ExecuteReaderAsync
                    While sdr.Read
                        ReplyContext.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlComm)
            End Try
        End Using
        Return ReplyContext
    End Function

End Class
