' Keeps a local SQLite table of audition item time slots in step with a remote service, and reads
' it back as lightweight lookup models. Remote reads and writes pass a route name and query
' string, or the models, to the helpers GetListAsync, GetAsync, UpdateAsync, UpdateListAsync and
' GetToSyncAsync. Local work runs SqliteCommand objects on LocalDatabase.LocalDatabaseConnection.
' Every local method first calls ValidateLocalTable, which creates or rebuilds the table and
' records its schema version in tblSyncTables. The UseMaster flag switches every method between
' tblAuditionItemTimeSlot and tblAuditionItemTimeSlotMaster, so callers must pass the same value
' to validation, sync writes, deletes and lookups. Sync writes insert or update by key, deletes
' either remove rows or set RecordDeleted, and lookups return only rows whose RecordDeleted is 0.
Imports System.Text
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Core

''' <summary>
''' Proxy for one entity: the public methods come in pairs of remote calls and local-table
''' operations, all keyed by the AuditionItemTimeSlot Guid.
''' </summary>
Public Class AuditionItemTimeSlotProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey as the base type initialises it.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal APIKey As String)
        ' Me is required because the parameter has the same name as the inherited APIKey property
        ' it sets.
        Me.APIKey = APIKey
    End Sub

#Region " Validate Local Table "
    ''' <summary>
    ''' Validates the local AuditionItemTimeSlot Table
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        ' ReplyObject starts True, meaning the table already existed at the current version; it
        ' becomes False only when this call creates or rebuilds the table, which tells callers the
        ' local copy is empty.
        Dim ReplyContext = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName As String = "tblAuditionItemTimeSlot"

        ' The Master suffix selects the second copy of the table; the same rule is repeated in
        ' every method below, so the names must stay identical.
        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        ' Validation does its database work only once per table name. The name is added to
        ' ValidatedObjectList after success, so later calls skip straight to the return with
        ' ReplyObject True.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            ' Schema version this code builds. A stored version that differs from it forces a drop
            ' and rebuild on the next validation.
            Dim NewVersionNo As Integer = 1
            ' The code treats a reply of -1 as "no row for this table in tblSyncTables" (see the
            ' insert branch below).
            Dim VersionNo = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)

            If VersionNo.Success = False Then
                ' Converts the version reply into this method's Boolean reply, carrying its
                ' failure, with ReplyObject False.
                Return VersionNo.asServerObjectReplyContext(False)
            End If

            Dim TableExists = LocalDatabase.TableExists(LocalTableName)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Rebuild when the stored version differs or the table is missing. For example,
            ' version 1 with the table present skips everything, version -1 with the table present
            ' drops and recreates it, and version 1 with no table creates it.
            If VersionNo.ReplyObject <> NewVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' Dropping discards every local row, including rows whose ModifiedDateTime
                    ' marks local changes not yet sent, so they must be fetched again.
                    Dim ReturnContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If ReturnContext.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ReturnContext.ErrorContext
                        Return ReplyContext
                    End If
                End If

                ' Guid keys are stored as text: writers store Guid.ToString and ReadLookup parses
                ' them back with Guid.Parse. RecordDeleted is the soft-delete flag the lookups
                ' filter on; ModifiedDateTime and LastSyncDateTime are set by the sync upsert.
                Dim sb_Create_SQL As New StringBuilder
                sb_Create_SQL.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sb_Create_SQL.AppendLine("  [AuditionItemTimeSlot] [text]  Not NULL Primary Key, ")
                sb_Create_SQL.AppendLine("  [AuditionItem] [text]  Not NULL, ")
                sb_Create_SQL.AppendLine("  [SlotTime] [datetime]  Not NULL, ")
                sb_Create_SQL.AppendLine("  [AvailableSpaces] [tinyint]  Not NULL, ")
                sb_Create_SQL.AppendLine("  [AllocatedSpaces] [tinyint]  Not NULL, ")
                sb_Create_SQL.AppendLine("  [Duration] [int]  Not NULL, ")
                sb_Create_SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb_Create_SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb_Create_SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim CreateContext = LocalDatabase.ExecuteLocalSQL(sb_Create_SQL.ToString)
                If CreateContext.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateContext.ErrorContext
                    Return ReplyContext
                End If

                sb_Create_SQL = New StringBuilder

                ' The index on AuditionItem serves the lookups filtered by parent item.
                sb_Create_SQL.AppendLine("CREATE INDEX " & LocalTableName & "_AuditionItem On " & LocalTableName & " (AuditionItem)")

                CreateContext = LocalDatabase.ExecuteLocalSQL(sb_Create_SQL.ToString)
                If CreateContext.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateContext.ErrorContext
                    Return ReplyContext
                End If

                ' With no tracking row, one is inserted; otherwise the existing row's version is
                ' updated. The literal 1 in both statements has to match NewVersionNo.
                If VersionNo.ReplyObject = -1 Then
                    CreateContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',1)")
                    If CreateContext.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateContext.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    CreateContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & LocalTableName & "'")
                    If CreateContext.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateContext.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' Tells callers the table was just created and holds no rows.
                ReplyContext.ReplyObject = False
            End If
            ' Reached only after every step succeeded; each failure returns earlier without adding
            ' the name, so the next call retries the whole validation.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        End If

        Return ReplyContext
    End Function

#End Region

#Region " Read Models Functions "

#Region " Server Data Array Functions "

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Column values are assigned with implicit
    ''' conversions. Guid.Parse throws on key text that is not a Guid, and the callers' Catch blocks
    ''' turn that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAuditionItemTimeSlotModel
        Return New LKAuditionItemTimeSlotModel With {
            .AuditionItemTimeSlot = Guid.Parse(sdr!AuditionItemTimeSlot),
            .AuditionItem = Guid.Parse(sdr!AuditionItem),
            .SlotTime = sdr!SlotTime,
            .AvailableSpaces = sdr!AvailableSpaces,
            .AllocatedSpaces = sdr!AllocatedSpaces,
            .Duration = sdr!Duration
            }
    End Function
    ''' <summary>
    ''' Unfiltered select of every column. Callers append their own where and order by clauses, so
    ''' the string must end without any clause of its own.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim LocalTableName As String = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        Return "Select * from " & LocalTableName & ""
    End Function

    ''' <summary>
    ''' Function - Returns a list of all AuditionItemTimeSlot model objects
    ''' </summary>
    ''' <param name="IncludeArchive">Boolean (True/False) flag to indicate if archive data should be shown</param>
    ''' <param name="Offset">Index pointing to the first record to return</param>
    ''' <param name="Take">The number of records to be returned</param>
    Public Async Function GetAuditionItemTimeSlotListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionItemTimeSlotModel))

        ' Booleans format as True or False and integers as digits, so none of these values needs
        ' URL encoding.
        Dim ParamString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' The remote list route carries the method name after the entity segment.
        Return Await GetListAsync(Of AuditionItemTimeSlotModel)("AuditionItemTimeSlot/GetAuditionItemTimeSlotListAsync", ParamString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Function - Returns a AuditionItemTimeSlot model object
    ''' </summary>
    ''' <param name="AuditionItemTimeSlot">Object Unique Constraint</param>
    Public Async Function GetAuditionItemTimeSlotAsync(ByVal AuditionItemTimeSlot As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionItemTimeSlotModel))

        ' Single-record reads pass the key in the query string; the route is just the entity name.
        Dim ParamString As String = $"AuditionItemTimeSlot={AuditionItemTimeSlot}"

        Return Await GetAsync(Of AuditionItemTimeSlotModel)("AuditionItemTimeSlot", ParamString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Fetches from the remote service every slot belonging to one audition item, using the same
    ''' list helper as the paged list.
    ''' </summary>
    Public Async Function GetAuditionItemTimeSlotByAuditionItemAsync(ByVal AuditionItem As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionItemTimeSlotModel))

        Dim ParamString As String = $"AuditionItem={AuditionItem}"

        Return Await GetListAsync(Of AuditionItemTimeSlotModel)("AuditionItemTimeSlot/GetAuditionItemTimeSlotByAuditionItemAsync", ParamString, UseMaster).ConfigureAwait(False)

    End Function
#End Region

#End Region

#Region " Write Model Functions "

    ''' <summary>
    ''' Function Updates a AuditionItemTimeSlot model object
    ''' </summary>
    ''' <param name="AuditionItemTimeSlotModel">AuditionItemTimeSlot model object</param>
    Public Async Function UpdateAuditionItemTimeSlotAsync(ByVal AuditionItemTimeSlotModel As AuditionItemTimeSlotModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' On success the model's change tracking is reset; on failure it keeps its added, modified
        ' or deleted state, so the same model can be sent again.
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync("AuditionItemTimeSlot", AuditionItemTimeSlotModel, UseMaster).ConfigureAwait(False)

        If ReplyContext.Success = True Then
            AuditionItemTimeSlotModel.AcceptAllChanges()
        End If

        Return ReplyContext

    End Function
    ''' <summary>
    ''' Function Updates a AuditionItemTimeSlot model object
    ''' </summary>
    ''' <param name="AuditionItemTimeSlotModels">List of AuditionItemTimeSlot model objects</param>
    Public Async Function UpdateAuditionItemTimeSlotListAsync(ByVal AuditionItemTimeSlotModels As List(Of AuditionItemTimeSlotModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' An empty input list returns a default ServerReplyContext without any remote call.
        If AuditionItemTimeSlotModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. When none have changed, modList is
            ' empty and is still passed on.
            Dim modList As List(Of AuditionItemTimeSlotModel) = AuditionItemTimeSlotModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim ReplyContext As ServerReplyContext = Await UpdateListAsync("AuditionItemTimeSlot", modList, UseMaster).ConfigureAwait(False)
            If ReplyContext.Success = True Then
                For Each model In modList
                    ' Change tracking is reset only for the models that were sent, and only after
                    ' the whole list call succeeded.
                    model.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches records from the remote service whose change time is after LastSyncDateTime, one
    ''' page (Offset and Take) at a time, after making sure the local table exists.
    ''' </summary>
    Public Async Function GetAuditionItemTimeSlotToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionItemTimeSlotModel))

        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = True Then
            ' ValidateContext.ReplyObject is False when the table was just created, and this flag
            ' is passed to the sync fetch helper.
            Return Await GetToSyncAsync(Of syncAuditionItemTimeSlotModel)("AuditionItemTimeSlot", ValidateContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReplyContext = New ServerLKModelListReplyContext(Of syncAuditionItemTimeSlotModel)
            ' Carries the validation failure into the typed list reply.
            ReplyContext.SetError(ValidateContext.ErrorContext, "")
            Return ReplyContext
        End If

    End Function

    ''' <summary>
    ''' Function Updates a AuditionItemTimeSlot model object
    ''' </summary>
    ''' <param name="syncAuditionItemTimeSlotModel">AuditionItemTimeSlot model object</param>
    Public Async Function UpdateAuditionItemTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionItemTimeSlotModel As syncAuditionItemTimeSlotModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list so that one record and many records share the same
        ' upsert path.
        Dim syncAuditionItemTimeSlotModels As New List(Of syncAuditionItemTimeSlotModel)
        syncAuditionItemTimeSlotModels.Add(syncAuditionItemTimeSlotModel)

        Dim ReplyContext = Await UpdateAuditionItemTimeSlotListToSyncAsync(RecordInSync, syncAuditionItemTimeSlotModels, UseMasterDatabase)

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Writes synced models into the local table, updating rows whose key exists and inserting the
    ''' rest. RecordInSync decides whether each row is stamped as matching the server or as locally
    ''' modified.
    ''' </summary>
    Public Async Function UpdateAuditionItemTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionItemTimeSlotModels As List(Of syncAuditionItemTimeSlotModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ReplyContext = New ServerReplyContext
        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = False Then
            Return ValidateContext.ToServerReplyContext
        End If

        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        ' The three commands are built once and reused for every model, with their parameters
        ' cleared each time. The Finally block disposes them on every exit path, including the
        ' early returns.
        Dim CheckCmd As New SqliteCommand("Select [AuditionItemTimeSlot] from " & LocalTableName & " where AuditionItemTimeSlot = @AuditionItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
        CheckCmd.CommandType = CommandType.Text

        ' The update leaves RecordDeleted unchanged, so a row already soft-deleted stays deleted
        ' after an update. Only the insert sets RecordDeleted, always to 0.
        Dim UpdCmd As New SqliteCommand("Update " & LocalTableName & " Set [AuditionItemTimeSlot] = @AuditionItemTimeSlot,[AuditionItem] = @AuditionItem,[SlotTime] = @SlotTime,[AvailableSpaces] = @AvailableSpaces,[AllocatedSpaces] = @AllocatedSpaces,[Duration] = @Duration,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionItemTimeSlot]= @AuditionItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
        UpdCmd.CommandType = CommandType.Text

        Dim InsCmd As New SqliteCommand("Insert into " & LocalTableName & "([AuditionItemTimeSlot],[AuditionItem],[SlotTime],[AvailableSpaces],[AllocatedSpaces],[Duration],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionItemTimeSlot,@AuditionItem,@SlotTime,@AvailableSpaces,@AllocatedSpaces,@Duration,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsCmd.CommandType = CommandType.Text

        ReplyContext = New ServerReplyContext

        Try
            For Each syncAuditionItemTimeSlotModel In syncAuditionItemTimeSlotModels
                Dim RecordExists As Boolean = False
                ' For a database flagged as new, the existence query is skipped and every model
                ' goes down the insert path.
                If LocalDatabase.IsNewDatabase = False Then
                    CheckCmd.Parameters.Clear()
                    ' The key is bound as text, matching how it was stored.
                    CheckCmd.Parameters.AddWithValue("@AuditionItemTimeSlot", syncAuditionItemTimeSlotModel.AuditionItemTimeSlot.ToString)
                    Try
                        Using rdr = Await CheckCmd.ExecuteReaderAsync
                            ' Any returned row marks the record as existing; the key is the
                            ' primary key, so there is at most one.
                            While rdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check stops the whole batch. Models already written
                        ' before it stay written.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
                        Return ReplyContext
                    End Try
                End If

                If RecordExists = True Then
                    UpdCmd.Parameters.Clear()
                    Try
                        UpdCmd.Parameters.AddWithValue("@AuditionItemTimeSlot", syncAuditionItemTimeSlotModel.AuditionItemTimeSlot.ToString)
                        UpdCmd.Parameters.AddWithValue("@AuditionItem", syncAuditionItemTimeSlotModel.AuditionItem.ToString)
                        ' Times are stored to the minute, so seconds are dropped: a slot at
                        ' 14:05:59 is saved as 14:05. The same format is used for the insert and
                        ' for both sync stamps.
                        UpdCmd.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAuditionItemTimeSlotModel.SlotTime))
                        UpdCmd.Parameters.AddWithValue("@AvailableSpaces", syncAuditionItemTimeSlotModel.AvailableSpaces)
                        UpdCmd.Parameters.AddWithValue("@AllocatedSpaces", syncAuditionItemTimeSlotModel.AllocatedSpaces)
                        UpdCmd.Parameters.AddWithValue("@Duration", syncAuditionItemTimeSlotModel.Duration)
                        ' In sync, meaning the data came from the server: ModifiedDateTime is
                        ' cleared and LastSyncDateTime becomes now. Otherwise the row is marked
                        ' modified now and keeps the model's own LastSyncDateTime.
                        If RecordInSync Then
                            UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAuditionItemTimeSlotModel.LastSyncDateTime))
                        End If

                        ' An update that fails returns at once; rows written earlier in the loop
                        ' are kept.
                        Await UpdCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdCmd)
                        Return ReplyContext
                    End Try
                Else
                    Try
                        ' Insert parameters mirror the update branch, with the same time
                        ' formatting and RecordInSync stamping.
                        InsCmd.Parameters.Clear()
                        InsCmd.Parameters.AddWithValue("@AuditionItemTimeSlot", syncAuditionItemTimeSlotModel.AuditionItemTimeSlot.ToString)
                        InsCmd.Parameters.AddWithValue("@AuditionItem", syncAuditionItemTimeSlotModel.AuditionItem.ToString)
                        InsCmd.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAuditionItemTimeSlotModel.SlotTime))
                        InsCmd.Parameters.AddWithValue("@AvailableSpaces", syncAuditionItemTimeSlotModel.AvailableSpaces)
                        InsCmd.Parameters.AddWithValue("@AllocatedSpaces", syncAuditionItemTimeSlotModel.AllocatedSpaces)
                        InsCmd.Parameters.AddWithValue("@Duration", syncAuditionItemTimeSlotModel.Duration)
                        If RecordInSync Then
                            InsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncAuditionItemTimeSlotModel.LastSyncDateTime))
                        End If

                        Await InsCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsCmd)
                        ' An insert that fails leaves the loop with Exit For instead of returning.
                        ' The error reply is still returned after Finally, and earlier rows stay
                        ' written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command Try blocks and records the connection
            ' string as additional information.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            CheckCmd.Dispose()
            UpdCmd.Dispose()
            InsCmd.Dispose()
        End Try

        Return ReplyContext

    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which hides the row from every lookup here but keeps it in the table. A key that matches no
    ''' row changes nothing and still returns success.
    ''' </summary>
    Public Async Function DeleteAuditionItemTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionItemTimeSlot As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = False Then
            Return ValidateContext.ToServerReplyContext
        End If

        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        Dim ReplyContext = New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & LocalTableName & " where [AuditionItemTimeSlot] = @AuditionItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@AuditionItemTimeSlot", AuditionItemTimeSlot.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [AuditionItemTimeSlot] = @AuditionItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@AuditionItemTimeSlot", AuditionItemTimeSlot.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Deletes or soft-deletes many keys in a single statement, using the same RecordInSync rule as
    ''' the single-key version.
    ''' </summary>
    Public Async Function DeleteAuditionItemTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionItemTimeSlotGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = False Then
            Return ValidateContext.ToServerReplyContext
        End If

        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        ' Builds a quoted, comma-separated list. Two Guids a and b become 'a','b'. Guid.ToString
        ' produces only hex digits and hyphens, so no quote escaping is involved.
        Dim GuidList As String = ""
        For Each syncAuditionItemTimeSlotGuid In syncAuditionItemTimeSlotGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList = GuidList & "'" & syncAuditionItemTimeSlotGuid.ToString & "'"
        Next

        Dim ReplyContext = New ServerReplyContext

        If RecordInSync Then
            ' The IN list is built into the SQL text rather than bound as parameters, so no
            ' parameters are added to this command.
            Using cmd As New SqliteCommand("Delete from " & LocalTableName & " where [AuditionItemTimeSlot] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [AuditionItemTimeSlot] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ReplyContext

    End Function

#End Region

#Region " Read Lookup Functions "

    ''' <summary>
    ''' Reads non-deleted rows into lookup models, optionally filtered by a caller-supplied SQL
    ''' predicate and ordered by the sort order returned by GetLookupListSortOrder.
    ''' </summary>
    Public Async Function AuditionItemTimeSlotLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionItemTimeSlotModel))

        Dim ReplyContext = New ServerLKModelListReplyContext(Of LKAuditionItemTimeSlotModel)

        ' The validation result is checked further down, after the table name is worked out.
        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)

        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        If ValidateContext.Success = True Then
            Dim SQLStr = ""

            ' An empty sort order falls back to ordering by AuditionItem, qualified with the table
            ' name.
            Dim SortOrder As String = GetLookupListSortOrder()

            If SortOrder = "" Then
                SortOrder = "order by " & LocalTableName & ".AuditionItem"
            End If

            SQLStr = LookupSQL(UseMasterDatabase)

            ' The predicate is placed into the SQL text as given and wrapped in parentheses, so an
            ' OR inside it cannot bypass the RecordDeleted filter. It must therefore be a complete
            ' SQL boolean expression over this table's columns.
            If Predicate = "" Then
                SQLStr &= " where " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                SQLStr &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(SQLStr, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text

                    Using rdr = Await cmd.ExecuteReaderAsync()
                        While rdr.Read

                            ' Each row is mapped by ReadLookup; a mapping exception ends the read
                            ' and is reported by the Catch below.
                            ReplyContext.ModelList.Add(ReadLookup(rdr))

                        End While
                    End Using

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateContext.ErrorContext
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Reads one non-deleted row by key. The loop assigns Model for each row read, and the primary
    ''' key allows at most one. When nothing matches, Model is never assigned and Success is left as
    ''' the reply type initialises it.
    ''' </summary>
    Public Async Function AuditionItemTimeSlotLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionItemTimeSlotModel))

        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = False Then
            Return New ServerLKModelReplyContext(Of LKAuditionItemTimeSlotModel) With {.Success = False, .ErrorContext = ValidateContext.ErrorContext}
        End If

        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If

        Dim ReplyContext = New ServerLKModelReplyContext(Of LKAuditionItemTimeSlotModel)

        ' The key is placed into the SQL text as a quoted Guid string, matching the stored text
        ' form.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionItemTimeSlot = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using rdr = Await cmd.ExecuteReaderAsync
                    While rdr.Read
                        ReplyContext.Model = ReadLookup(rdr)
                    End While
                End Using

            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ReplyContext
            End Try
        End Using
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Reads every non-deleted slot of one audition item. Unlike the other lookups, it returns a
    ''' ServerModelListReplyContext rather than the LK reply type.
    ''' </summary>
    Public Async Function AuditionItemTimeSlotLookupByAuditionItemAsync(ByVal AuditionItem As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionItemTimeSlotModel))

        Dim ReplyContext = New ServerModelListReplyContext(Of LKAuditionItemTimeSlotModel)

        Dim ValidateContext = ValidateLocalTable(UseMasterDatabase)
        If ValidateContext.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateContext.ErrorContext

            Return ReplyContext
        End If
        Dim LocalTableName = "tblAuditionItemTimeSlot"

        If UseMasterDatabase = True Then
            LocalTableName = LocalTableName & "Master"
        End If
        Dim SQLStr = ""


        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then
            ' The default order uses the unqualified column, since this query reads only one
            ' table.
            SortOrder = "order by AuditionItem"
        End If

        SQLStr = LookupSQL(UseMasterDatabase)

        ' {0} is filled in by String.Format below. The sort order is appended before formatting,
        ' so any braces in a custom sort order would be read as format placeholders.
        SQLStr &= " where AuditionItem = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder

        ' String.Format turns the Guid into its standard hyphenated text, matching the stored key
        ' format.
        Using cmd As New SqliteCommand(String.Format(SQLStr, AuditionItem), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using rdr = Await cmd.ExecuteReaderAsync()
                    While rdr.Read
                        ReplyContext.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using

            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                Return ReplyContext
            End Try
        End Using

        Return ReplyContext
    End Function


#End Region

#Region " Delete Model Functions "

#End Region

#Region " Temporal History "

#End Region

End Class
