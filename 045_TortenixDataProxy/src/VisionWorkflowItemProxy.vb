' Keeps a local SQLite copy of vision workflow items and forwards list, get and update calls to a
' remote API. Every local method first calls ValidateLocalTable. That call rebuilds the table and
' its three indexes when the version recorded in tblSyncTables differs from 1 or the table is
' missing, then caches the table name in LocalDatabase.ValidatedObjectList so later calls skip the
' check. Sync methods upsert or delete rows, and RecordInSync decides whether a row is stamped as
' locally modified or as just synchronised. Lookup methods read rows whose RecordDeleted is 0
' through LookupSQL and ReadLookup. UseMaster and UseMasterDatabase switch every operation to a
' second table whose name ends in "Master".
Imports System.Net.Http
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text
Imports System.Reflection
Imports Newtonsoft
Imports Microsoft.Data.Sqlite
''' <summary>
''' Remote calls go through Me.GetAsync, GetListAsync, UpdateAsync, UpdateListAsync and
''' GetToSyncAsync with route strings built here, while local work goes through LocalDatabase and
''' its shared connection.
''' </summary>
Public Class VisionWorkflowItemProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Adds nothing to the base construction, so APIKey keeps whatever the base class sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' VB still runs the base parameterless constructor implicitly before APIKey is assigned, so
    ''' the base setup matches the other constructor.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Returns Success with ReplyObject True when the table was already valid, and ReplyObject
    ''' False when it has just been created empty. For example, a recorded version of 1 with the
    ''' table present changes nothing and keeps True. A recorded version of -1 creates the table,
    ''' inserts the version row and returns False. Any failing step returns Success False together
    ''' with the underlying error.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim SORC As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Once the name is cached, later calls run no SQL here and return the default True reply,
        ' even if the table is dropped from outside.
        If (LocalDatabase.ValidatedObjectList.Contains(TableName) = False) Then
            ' This is the schema version the code below builds. Raising it makes every client drop
            ' and rebuild the table on its next validation.
            Dim ServerObjectVersionNo As Integer = 1
            ' The code treats -1 as "no row for this table in tblSyncTables", which decides
            ' between insert and update further down.
            Dim LocalObjectVersionNoSORC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If (LocalObjectVersionNoSORC.Success = False) Then
                ' Converts the integer reply into a Boolean reply that carries the same failure,
                ' with ReplyObject False.
                SORC = LocalObjectVersionNoSORC.asServerObjectReplyContext(False)
                Return SORC
            End If
            Dim LocalTableExistsSORC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If (LocalTableExistsSORC.Success = False) Then Return LocalTableExistsSORC
            ' A rebuild is needed either for a version mismatch or for a missing table. Either
            ' condition alone leads to the same drop-and-create path.
            If ((LocalObjectVersionNoSORC.ReplyObject <> ServerObjectVersionNo) OrElse (LocalTableExistsSORC.ReplyObject = False)) Then
                ' The drop only runs for an existing table, and it discards every local row in it.
                If (LocalTableExistsSORC.ReplyObject = True) Then
                    Dim SRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If (SRC.Success = False) Then
                        SORC.Success = False
                        SORC.ErrorContext = SRC.ErrorContext
                        Return SORC
                    End If
                End If
                ' SQLite accepts these type names by affinity. GUIDs are stored as text and
                ' booleans as 0 or 1. Inserts name their columns and reads use column names, so
                ' column order matters to no statement in this class.
                Dim sqlCommand As New StringBuilder
                sqlCommand.AppendLine("CREATE TABLE " & TableName & "(")
                ' The key holds the Guid.ToString text of the item. Every existence check, update,
                ' delete and lookup matches against this exact string.
                sqlCommand.AppendLine("  [VisionWorkflowItem] [text]  Not NULL Primary Key, ")
                sqlCommand.AppendLine("  [VisionWorkflow] [text]  Not NULL, ")
                sqlCommand.AppendLine("  [VisionWorkflowItemDsc] [nvarchar]  Not NULL, ")
                sqlCommand.AppendLine("  [VisionWorkflowItemNo] [smallint]  Not NULL, ")
                sqlCommand.AppendLine("  [VisionWorkflowItemPredecessor] [smallint]  Not NULL, ")
                sqlCommand.AppendLine("  [VisionWorkflowItemType] [tinyint]  Not NULL, ")
                sqlCommand.AppendLine("  [TortenixForm] [text]  NULL, ")
                sqlCommand.AppendLine("  [VisionObservation] [text]  NULL, ")
                sqlCommand.AppendLine("  [TaskDescription] [nvarchar]  Not NULL, ")
                sqlCommand.AppendLine("  [StartDateOffset] [int]  Not NULL, ")
                sqlCommand.AppendLine("  [ResponsibilityOf] [nvarchar]  Not NULL, ")
                sqlCommand.AppendLine("  [Mandatory] [bit]  Not NULL, ")
                sqlCommand.AppendLine("  [Duration] [int]  Not NULL, ")
                sqlCommand.AppendLine("  [Submitted] [datetime]  NULL, ")
                sqlCommand.AppendLine("  [Progress] [real]  Not NULL, ")
                ' Soft-delete flag. Inserts set it to 0, the non-in-sync delete paths set it to 1,
                ' and every lookup filters on 0.
                sqlCommand.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sqlCommand.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                ' Both timestamps are written by the sync methods as "yyyy-MM-dd HH:mm" text.
                ' ReadLookup does not read them.
                sqlCommand.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CSRC = LocalDatabase.ExecuteLocalSQL(sqlCommand.ToString)
                If (CSRC.Success = False) Then
                    SORC.Success = False
                    SORC.ErrorContext = CSRC.ErrorContext
                    Return SORC
                End If
                ' Each index is created by its own statement with its own failure exit. A failure
                ' leaves the version row unwritten, so the next validation sees the mismatch again
                ' and drops and rebuilds the table.
                sqlCommand = New StringBuilder
                ' These three indexes serve the ByVisionWorkflow, ByTortenixForm and
                ' ByVisionObservation lookups.
                sqlCommand.AppendLine("CREATE INDEX " & TableName & "_VisionWorkflow On " & TableName & " (VisionWorkflow)")
                CSRC = LocalDatabase.ExecuteLocalSQL(sqlCommand.ToString)
                If (CSRC.Success = False) Then
                    SORC.Success = False
                    SORC.ErrorContext = CSRC.ErrorContext
                    Return SORC
                End If
                sqlCommand = New StringBuilder
                sqlCommand.AppendLine("CREATE INDEX " & TableName & "_TortenixForm On " & TableName & " (TortenixForm)")
                CSRC = LocalDatabase.ExecuteLocalSQL(sqlCommand.ToString)
                If (CSRC.Success = False) Then
                    SORC.Success = False
                    SORC.ErrorContext = CSRC.ErrorContext
                    Return SORC
                End If
                sqlCommand = New StringBuilder
                sqlCommand.AppendLine("CREATE INDEX " & TableName & "_VisionObservation On " & TableName & " (VisionObservation)")
                CSRC = LocalDatabase.ExecuteLocalSQL(sqlCommand.ToString)
                If (CSRC.Success = False) Then
                    SORC.Success = False
                    SORC.ErrorContext = CSRC.ErrorContext
                    Return SORC
                End If
                ' The insert is positional, so it relies on tblSyncTables having the table name
                ' first and the version number second.
                If (LocalObjectVersionNoSORC.ReplyObject = -1) Then
                    CSRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If (CSRC.Success = False) Then
                        SORC.Success = False
                        SORC.ErrorContext = CSRC.ErrorContext
                        Return SORC
                    End If
                Else
                    ' The existing row is raised to version 1 only after the table and all indexes
                    ' exist. The record therefore never claims a schema that was not fully built.
                    CSRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If (CSRC.Success = False) Then
                        SORC.Success = False
                        SORC.ErrorContext = CSRC.ErrorContext
                        Return SORC
                    End If
                End If
                ' Tells callers such as GetVisionWorkflowItemToSyncAsync that the local table was
                ' just recreated and holds no rows.
                SORC.ReplyObject = False
            End If
            ' This line is reached only after every step succeeded, so a failed validation is
            ' retried in full on the next call.
            LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
        End If
        Return SORC
    End Function

    ''' <summary>
    ''' Maps one row of Select * output to a lookup model, reading columns by name. RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not read. Guid.Parse and the CInt, CByte and CSng
    ''' conversions throw on malformed or out-of-range data, and the callers' Try blocks turn that
    ''' into an error reply. The method is Shared so it can be used without a proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionWorkflowItemModel
        Dim LKMdl As New LKVisionWorkflowItemModel
        LKMdl.VisionWorkflowItem = Guid.Parse(CStr(sdr("VisionWorkflowItem")))
        LKMdl.VisionWorkflow = Guid.Parse(CStr(sdr("VisionWorkflow")))
        LKMdl.VisionWorkflowItemDsc = CStr(sdr("VisionWorkflowItemDsc"))
        LKMdl.VisionWorkflowItemNo = CInt(sdr("VisionWorkflowItemNo"))
        LKMdl.VisionWorkflowItemPredecessor = CInt(sdr("VisionWorkflowItemPredecessor"))
        ' CByte throws OverflowException for a stored value outside 0 to 255.
        LKMdl.VisionWorkflowItemType = CByte(sdr("VisionWorkflowItemType"))
        ' Nullable columns go through ProxyHelper.ReadSQLiteNullable with a type-name string, so a
        ' NULL TortenixForm or VisionObservation is passed to that helper rather than to
        ' Guid.Parse.
        LKMdl.TortenixForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("TortenixForm"), "Guid")
        LKMdl.VisionObservation = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("VisionObservation"), "Guid")
        LKMdl.TaskDescription = CStr(sdr("TaskDescription"))
        LKMdl.StartDateOffset = CInt(sdr("StartDateOffset"))
        LKMdl.ResponsibilityOf = CStr(sdr("ResponsibilityOf"))
        LKMdl.Mandatory = CBool(sdr("Mandatory"))
        LKMdl.Duration = CInt(sdr("Duration"))
        LKMdl.Submitted = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("Submitted"), "DateTime")
        LKMdl.Progress = CSng(sdr("Progress"))
        Return LKMdl
    End Function
    ''' <summary>
    ''' Returns a bare select with no where clause, and callers append their own filters and
    ''' ordering. For example, UseMasterDatabase True gives "Select * from
    ''' tblVisionWorkflowItemMaster".
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblVisionWorkflowItem"
        If (UseMasterDatabase) Then
            TableName &= "Master"
        End If
        Return "Select * from " & If(TableName, "")
    End Function


#Region "Non-Standard Functions"
    ''' <summary>
    ''' Interpolating a Boolean gives "True" or "False". For example, IncludeArchive False, Offset
    ''' 20 and Take 10 produce "IncludeArchive=False&amp;Offset=20&amp;Take=10".
    ''' </summary>
    Public Async Function GetVisionWorkflowItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ParamString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemListAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Unlike the list calls, this one uses the bare route "VisionWorkflowItem" and passes the key
    ''' in its default hyphenated Guid text form.
    ''' </summary>
    Public Async Function GetVisionWorkflowItemAsync(VisionWorkflowItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionWorkflowItemModel))
        Dim ParamString As String = $"VisionWorkflowItem={VisionWorkflowItem}"
        Return Await Me.GetAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The same pattern as the list call, filtered on the parent workflow key.
    ''' </summary>
    Public Async Function GetVisionWorkflowItemByVisionWorkflowAsync(VisionWorkflow As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ParamString As String = $"VisionWorkflow={VisionWorkflow}"
        Return Await Me.GetListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemByVisionWorkflowAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Filters the remote list on the form key. Only a non-null Guid can be passed here.
    ''' </summary>
    Public Async Function GetVisionWorkflowItemByTortenixFormAsync(TortenixForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ParamString As String = $"TortenixForm={TortenixForm}"
        Return Await Me.GetListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemByTortenixFormAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Filters the remote list on the observation key.
    ''' </summary>
    Public Async Function GetVisionWorkflowItemByVisionObservationAsync(VisionObservation As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ParamString As String = $"VisionObservation={VisionObservation}"
        Return Await Me.GetListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemByVisionObservationAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is reset only after the server reports success. After a failure the model
    ''' still reports its pending changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateVisionWorkflowItemAsync(VisionWorkflowItemModel As VisionWorkflowItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext = Await Me.UpdateAsync("VisionWorkflowItem", VisionWorkflowItemModel, UseMaster).ConfigureAwait(False)
        If (SRC.Success = True) Then
            VisionWorkflowItemModel.AcceptAllChanges()
        End If
        Return SRC
    End Function
    ''' <summary>
    ''' Sends only models that are added, modified or deleted, all in one call. After success, each
    ''' sent model accepts its changes. The filter uses VB's non-short-circuit Or, so both checks
    ''' run for every model.
    ''' </summary>
    Public Async Function UpdateVisionWorkflowItemListAsync(VisionWorkflowItemModels As List(Of VisionWorkflowItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim UpdateList As List(Of VisionWorkflowItemModel)
        ' An empty input returns a freshly constructed reply without contacting the server. A
        ' non-empty input whose models are all unchanged still makes the call, with an empty list.
        If (VisionWorkflowItemModels.Count > 0) Then
            UpdateList = VisionWorkflowItemModels.Where(Function(m) (m.IsAddedOrModified() Or m.IsDeleted())).ToList
            Dim SRC As ServerReplyContext = Await Me.UpdateListAsync("VisionWorkflowItem", UpdateList, UseMaster).ConfigureAwait(False)
            If (SRC.Success = True) Then
                For Each mdl As VisionWorkflowItemModel In UpdateList
                    mdl.AcceptAllChanges()
                Next
            End If
            Return SRC
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Synchronisation Functions"

    ''' <summary>
    ''' The local table is validated before the remote fetch. ReplyObject, which is False right
    ''' after a rebuild, is handed to GetToSyncAsync so that call knows whether the table already
    ''' existed.
    ''' </summary>
    Public Async Function GetVisionWorkflowItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionWorkflowItemModel))
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SORC.Success Then
            Return Await GetToSyncAsync(Of syncVisionWorkflowItemModel)("VisionWorkflowItem", SORC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim LKSRC As New ServerLKModelListReplyContext(Of syncVisionWorkflowItemModel)
            ' Carries the validation error into the list reply type, with an empty additional
            ' message.
            LKSRC.SetError(SORC.ErrorContext, "")
            Return LKSRC
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so single and batch upserts share the same
    ''' code path and failure rules.
    ''' </summary>
    Public Async Function UpdateVisionWorkflowItemToSyncAsync(RecordInSync As Boolean, syncVisionWorkflowItemModel As syncVisionWorkflowItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await Me.UpdateVisionWorkflowItemListToSyncAsync(RecordInSync, New List(Of syncVisionWorkflowItemModel) From {syncVisionWorkflowItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table and returns at the first failure. Models written
    ''' earlier stay written, because nothing here rolls them back. RecordInSync True clears
    ''' ModifiedDateTime and stamps LastSyncDateTime with the current time. False stamps
    ''' ModifiedDateTime with the current time and keeps the model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateVisionWorkflowItemListToSyncAsync(RecordInSync As Boolean, syncVisionWorkflowItemModels As List(Of syncVisionWorkflowItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If (SORC.Success = True) Then
            Dim TableName As String = "tblVisionWorkflowItem"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            ' The three commands are built once and reused for every model. Their parameters are
            ' cleared before each use, so values from the previous model never carry over.
            Dim checkCMD As New SqliteCommand("Select [VisionWorkflowItem] from " & TableName & " where VisionWorkflowItem = @VisionWorkflowItem", LocalDatabase.LocalDatabaseConnection)
            checkCMD.CommandType = CommandType.Text
            ' The update does not touch RecordDeleted, so a row marked deleted stays hidden from
            ' lookups after being updated here. The insert sets RecordDeleted to 0.
            Dim updateCMD As New SqliteCommand("Update " & TableName & " Set [VisionWorkflowItem] = @VisionWorkflowItem,[VisionWorkflow] = @VisionWorkflow,[VisionWorkflowItemDsc] = @VisionWorkflowItemDsc,[VisionWorkflowItemNo] = @VisionWorkflowItemNo,[VisionWorkflowItemPredecessor] = @VisionWorkflowItemPredecessor,[VisionWorkflowItemType] = @VisionWorkflowItemType,[TortenixForm] = @TortenixForm,[VisionObservation] = @VisionObservation,[TaskDescription] = @TaskDescription,[StartDateOffset] = @StartDateOffset,[ResponsibilityOf] = @ResponsibilityOf,[Mandatory] = @Mandatory,[Duration] = @Duration,[Submitted] = @Submitted,[Progress] = @Progress,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionWorkflowItem]= @VisionWorkflowItem", LocalDatabase.LocalDatabaseConnection)
            updateCMD.CommandType = CommandType.Text
            Dim insertCMD As New SqliteCommand("Insert into " & TableName & "([VisionWorkflowItem],[VisionWorkflow],[VisionWorkflowItemDsc],[VisionWorkflowItemNo],[VisionWorkflowItemPredecessor],[VisionWorkflowItemType],[TortenixForm],[VisionObservation],[TaskDescription],[StartDateOffset],[ResponsibilityOf],[Mandatory],[Duration],[Submitted],[Progress],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionWorkflowItem,@VisionWorkflow,@VisionWorkflowItemDsc,@VisionWorkflowItemNo,@VisionWorkflowItemPredecessor,@VisionWorkflowItemType,@TortenixForm,@VisionObservation,@TaskDescription,@StartDateOffset,@ResponsibilityOf,@Mandatory,@Duration,@Submitted,@Progress,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            insertCMD.CommandType = CommandType.Text
            Dim SRC As New ServerReplyContext
            Try
                For Each mdl In syncVisionWorkflowItemModels
                    Dim ModelExists As Boolean = False
                    ' For a new database the existence query is skipped and every model is
                    ' inserted. Two models with the same key in one batch would then fail on the
                    ' primary key.
                    If (LocalDatabase.IsNewDatabase) Then
                        ModelExists = False
                    Else
                        checkCMD.Parameters.Clear()
                        checkCMD.Parameters.AddWithValue("@VisionWorkflowItem", mdl.VisionWorkflowItem.ToString)
                        Try
                            ' The key is the primary key, so at most one row can match, and any
                            ' row read marks the model as existing.
                            Using reader As SqliteDataReader = Await checkCMD.ExecuteReaderAsync
                                While reader.Read
                                    ModelExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCMD)
                            Return SRC
                        End Try
                    End If
                    If (ModelExists) Then
                        updateCMD.Parameters.Clear()
                        Try
                            updateCMD.Parameters.AddWithValue("@VisionWorkflowItem", mdl.VisionWorkflowItem.ToString)
                            updateCMD.Parameters.AddWithValue("@VisionWorkflow", mdl.VisionWorkflow.ToString)
                            updateCMD.Parameters.AddWithValue("@VisionWorkflowItemDsc", mdl.VisionWorkflowItemDsc)
                            updateCMD.Parameters.AddWithValue("@VisionWorkflowItemNo", mdl.VisionWorkflowItemNo)
                            updateCMD.Parameters.AddWithValue("@VisionWorkflowItemPredecessor", mdl.VisionWorkflowItemPredecessor)
                            updateCMD.Parameters.AddWithValue("@VisionWorkflowItemType", mdl.VisionWorkflowItemType)
                            updateCMD.Parameters.AddWithValue("@TortenixForm", ProxyHelper.SetSQLiteNullable(mdl.TortenixForm, "Guid"))
                            updateCMD.Parameters.AddWithValue("@VisionObservation", ProxyHelper.SetSQLiteNullable(mdl.VisionObservation, "Guid"))
                            updateCMD.Parameters.AddWithValue("@TaskDescription", mdl.TaskDescription)
                            updateCMD.Parameters.AddWithValue("@StartDateOffset", mdl.StartDateOffset)
                            updateCMD.Parameters.AddWithValue("@ResponsibilityOf", mdl.ResponsibilityOf)
                            updateCMD.Parameters.AddWithValue("@Mandatory", mdl.Mandatory)
                            updateCMD.Parameters.AddWithValue("@Duration", mdl.Duration)
                            updateCMD.Parameters.AddWithValue("@Submitted", ProxyHelper.SetSQLiteNullable(mdl.Submitted, "DateTime"))
                            updateCMD.Parameters.AddWithValue("@Progress", mdl.Progress)
                            ' Times are local time with minute precision, so a write at 14:05:59
                            ' is stored as 14:05.
                            If (RecordInSync) Then
                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            Else
                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            ' A Return inside the outer Try still runs its Finally block, so the
                            ' commands are disposed on this failure path too.
                            Await updateCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                            Return SRC
                        End Try
                    Else
                        Try
                            insertCMD.Parameters.Clear()
                            insertCMD.Parameters.AddWithValue("@VisionWorkflowItem", mdl.VisionWorkflowItem.ToString)
                            insertCMD.Parameters.AddWithValue("@VisionWorkflow", mdl.VisionWorkflow.ToString)
                            insertCMD.Parameters.AddWithValue("@VisionWorkflowItemDsc", mdl.VisionWorkflowItemDsc)
                            insertCMD.Parameters.AddWithValue("@VisionWorkflowItemNo", mdl.VisionWorkflowItemNo)
                            insertCMD.Parameters.AddWithValue("@VisionWorkflowItemPredecessor", mdl.VisionWorkflowItemPredecessor)
                            insertCMD.Parameters.AddWithValue("@VisionWorkflowItemType", mdl.VisionWorkflowItemType)
                            insertCMD.Parameters.AddWithValue("@TortenixForm", ProxyHelper.SetSQLiteNullable(mdl.TortenixForm, "Guid"))
                            insertCMD.Parameters.AddWithValue("@VisionObservation", ProxyHelper.SetSQLiteNullable(mdl.VisionObservation, "Guid"))
                            insertCMD.Parameters.AddWithValue("@TaskDescription", mdl.TaskDescription)
                            insertCMD.Parameters.AddWithValue("@StartDateOffset", mdl.StartDateOffset)
                            insertCMD.Parameters.AddWithValue("@ResponsibilityOf", mdl.ResponsibilityOf)
                            insertCMD.Parameters.AddWithValue("@Mandatory", mdl.Mandatory)
                            insertCMD.Parameters.AddWithValue("@Duration", mdl.Duration)
                            insertCMD.Parameters.AddWithValue("@Submitted", ProxyHelper.SetSQLiteNullable(mdl.Submitted, "DateTime"))
                            insertCMD.Parameters.AddWithValue("@Progress", mdl.Progress)
                            If (RecordInSync) Then
                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            Else
                                insertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                                insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            Await insertCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                            ' Insert failures leave the loop instead of returning. The result is
                            ' the same: the error reply is returned after the Finally block runs.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                SRC.ErrorContext.AdditionalInformation = $"Connection String : { LocalDatabase.LocalDatabaseConnection.ConnectionString}"
            Finally
                ' All three commands are disposed on every exit path, while the shared connection
                ' is left open for other callers.
                checkCMD.Dispose()
                updateCMD.Dispose()
                insertCMD.Dispose()
            End Try
            Return SRC
        Else
            ' Validation failure is returned as a plain reply and no command is created.
            Return SORC.ToServerReplyContext()
        End If
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, so the row
    ''' stays in the table but every lookup hides it. A key with no matching row affects nothing and
    ''' still returns a reply with Success left unchanged.
    ''' </summary>
    Public Async Function DeleteVisionWorkflowItemToSyncAsync(RecordInSync As Boolean, VisionWorkflowItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (SORC.Success = True) Then
            Dim TableName As String = "tblVisionWorkflowItem"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Dim SRC As New ServerReplyContext
            If (RecordInSync = True) Then
                ' The parameterised command is disposed by Using, whether the delete succeeds or
                ' fails.
                Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where [VisionWorkflowItem] = @VisionWorkflowItem", LocalDatabase.LocalDatabaseConnection)
                    deleteCMD.CommandType = CommandType.Text
                    Try
                        deleteCMD.Parameters.AddWithValue("@VisionWorkflowItem", VisionWorkflowItem.ToString)
                        Await deleteCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                    End Try
                End Using
            Else
                ' The soft delete leaves every other column as it was, including ModifiedDateTime.
                Using deleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionWorkflowItem] = @VisionWorkflowItem", LocalDatabase.LocalDatabaseConnection)
                    deleteCMD.CommandType = CommandType.Text
                    Try
                        deleteCMD.Parameters.AddWithValue("@VisionWorkflowItem", VisionWorkflowItem.ToString)
                        Await deleteCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                    End Try
                End Using
            End If
            Return SRC
        Else
            Return SORC.ToServerReplyContext()
        End If
    End Function
    ''' <summary>
    ''' This is the batch form of the delete above, using one statement with an IN list instead of
    ''' one command per key. An empty key list produces "In ()", which SQLite accepts and which
    ''' matches no rows.
    ''' </summary>
    Public Async Function DeleteVisionWorkflowItemListToSyncAsync(RecordInSync As Boolean, syncVisionWorkflowItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (SORC.Success = True) Then
            Dim TableName As String = "tblVisionWorkflowItem"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Dim InClause As String = ""
            For Each Guid As Guid In syncVisionWorkflowItemGuids
                If (InClause <> "") Then
                    InClause &= ","
                End If
                ' Guid.ToString yields only hex digits and hyphens in the same form the sync
                ' methods store. For example, two keys become 'k1','k2', each quoted and separated
                ' by a comma.
                InClause &= "'" & Guid.ToString & "'"
            Next
            Dim SRC As New ServerReplyContext
            If (RecordInSync = True) Then
                ' The whole batch runs as one statement, so either all listed rows are removed or
                ' the error reply is returned.
                Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where [VisionWorkflowItem] In (" & InClause & ")", LocalDatabase.LocalDatabaseConnection)
                    deleteCMD.CommandType = CommandType.Text
                    Try
                        Await deleteCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                    End Try
                End Using
            Else
                Using deleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionWorkflowItem] In (" & InClause & ")", LocalDatabase.LocalDatabaseConnection)
                    deleteCMD.CommandType = CommandType.Text
                    Try
                        Await deleteCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                    End Try
                End Using
            End If
            Return SRC
        Else
            Return SORC.ToServerReplyContext()
        End If
    End Function
#End Region


#Region "Routes"

    ''' <summary>
    ''' Returns every row with RecordDeleted 0 that matches an optional raw SQL predicate. If
    ''' reading fails partway through, the reply has Success False but keeps the rows already added.
    ''' For example, predicate "VisionWorkflowItemNo &gt; 3" with no stored sort order builds
    ''' "Select * from tblVisionWorkflowItem where (VisionWorkflowItemNo &gt; 3) and
    ''' tblVisionWorkflowItem.RecordDeleted = 0 order by tblVisionWorkflowItem.VisionWorkflow".
    ''' </summary>
    Public Async Function VisionWorkflowItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel))
        Dim LKSRC As New ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If (SORC.Success = True) Then
            Dim SQLCmd As String = ""
            ' The stored sort order is appended verbatim, so a non-empty value must include its
            ' own "order by" keywords.
            Dim OrderBy = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by " & TableName & ".VisionWorkflow"
            End If
            SQLCmd = LookupSQL(UseMasterDatabase)
            If (Predicate = "") Then
                SQLCmd &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The parentheses keep an OR inside the caller's predicate from bypassing the
                ' RecordDeleted filter.
                SQLCmd &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Using SQLiteCMD As New SqliteCommand(SQLCmd, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLiteCMD.CommandType = CommandType.Text
                    Using rdr = Await SQLiteCMD.ExecuteReaderAsync
                        While rdr.Read
                            LKSRC.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                Catch ex As Exception
                    LKSRC.Success = False
                    LKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    LKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCMD)
                End Try
            End Using
        Else
            LKSRC.Success = False
            LKSRC.ErrorContext = SORC.ErrorContext
        End If
        Return LKSRC
    End Function

    ''' <summary>
    ''' Reads one item by key, hiding rows with RecordDeleted 1. When no row matches, Model keeps
    ''' whatever the new reply holds, and Success is not set to False. The key is the primary key,
    ''' so the loop assigns Model at most once.
    ''' </summary>
    Public Async Function VisionWorkflowItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionWorkflowItemModel))
        Dim Sorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If (Sorc.Success = True) Then
            Dim LKSRC As New ServerLKModelReplyContext(Of LKVisionWorkflowItemModel)
            ' The key is placed with String.Format. Neither LookupSQL's output nor the table name
            ' contains braces, so {0} is the only placeholder.
            Using SqlCMD As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionWorkflowItem = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    SqlCMD.CommandType = CommandType.Text
                    Using rdr = Await SqlCMD.ExecuteReaderAsync
                        While rdr.Read
                            LKSRC.Model = ReadLookup(rdr)
                        End While
                    End Using
                    Return LKSRC
                Catch ex As Exception
                    LKSRC.Success = False
                    LKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    LKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCMD)
                    Return LKSRC
                End Try
            End Using
        Else
            ' A validation failure is copied into a new reply, because no lookup reply exists on
            ' this path.
            Return New ServerLKModelReplyContext(Of LKVisionWorkflowItemModel) With {.Success = False, .ErrorContext = Sorc.ErrorContext}
        End If

    End Function

    ''' <summary>
    ''' Lists the active items of one workflow. The Guid is formatted into the filter in the same
    ''' lower-case hyphenated text that the sync methods store, so the text comparison matches.
    ''' </summary>
    Public Async Function VisionWorkflowItemLookupByVisionWorkflowAsync(VisionWorkflow As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionWorkflowItemModel))
        Dim LKSRC As New ServerModelListReplyContext(Of LKVisionWorkflowItemModel)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If (SORC.Success = True) Then
            Dim SQLCmd As String = ""
            Dim OrderBy = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by VisionWorkflow"
            End If
            SQLCmd = LookupSQL(UseMasterDatabase)
            ' The filter and the RecordDeleted check are joined with "and" before the sort order,
            ' which is appended verbatim.
            SQLCmd &= " where VisionWorkflow = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Using SQLiteCMD As New SqliteCommand(String.Format(SQLCmd, VisionWorkflow), LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLiteCMD.CommandType = CommandType.Text
                    Using rdr = Await SQLiteCMD.ExecuteReaderAsync
                        While rdr.Read
                            LKSRC.ModelList.Add(VisionWorkflowItemProxy.ReadLookup(rdr))
                        End While
                    End Using
                    Return LKSRC
                Catch ex As Exception
                    LKSRC.Success = False
                    ' GetCurrentMethod inside an Async function may report the compiler-generated
                    ' state machine method rather than this function's name in the error context.
                    LKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    LKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCMD)
                    Return LKSRC
                End Try
            End Using
        Else
            LKSRC.Success = False
            LKSRC.ErrorContext = SORC.ErrorContext
            Return LKSRC
        End If
    End Function

    ''' <summary>
    ''' Lists the active items that reference one form. Rows whose TortenixForm is NULL never equal
    ''' the quoted text, so they are never returned.
    ''' </summary>
    Public Async Function VisionWorkflowItemLookupByTortenixFormAsync(TortenixForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionWorkflowItemModel))
        Dim LKSRC As New ServerModelListReplyContext(Of LKVisionWorkflowItemModel)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If (SORC.Success = True) Then
            Dim SQLCmd As String = ""
            Dim OrderBy = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by VisionWorkflow"
            End If
            SQLCmd = LookupSQL(UseMasterDatabase)
            ' Uses the same placeholder-and-filter layout as the workflow lookup, matching the
            ' column index built in ValidateLocalTable.
            SQLCmd &= " where TortenixForm = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Using SQLiteCMD As New SqliteCommand(String.Format(SQLCmd, TortenixForm), LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLiteCMD.CommandType = CommandType.Text
                    Using rdr = Await SQLiteCMD.ExecuteReaderAsync
                        While rdr.Read
                            LKSRC.ModelList.Add(VisionWorkflowItemProxy.ReadLookup(rdr))
                        End While
                    End Using
                    Return LKSRC
                Catch ex As Exception
                    LKSRC.Success = False
                    LKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    LKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCMD)
                    Return LKSRC
                End Try
            End Using
        Else
            LKSRC.Success = False
            LKSRC.ErrorContext = SORC.ErrorContext
            Return LKSRC
        End If
    End Function

    ''' <summary>
    ''' Lists the active items that reference one observation. As with the form lookup, rows with a
    ''' NULL VisionObservation are never returned.
    ''' </summary>
    Public Async Function VisionWorkflowItemLookupByVisionObservationAsync(VisionObservation As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionWorkflowItemModel))
        Dim LKSRC As New ServerModelListReplyContext(Of LKVisionWorkflowItemModel)
        Dim SORC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblVisionWorkflowItem"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If (SORC.Success = True) Then
            Dim SQLCmd As String = ""
            Dim OrderBy = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by VisionWorkflow"
            End If
            SQLCmd = LookupSQL(UseMasterDatabase)
            ' The same query shape as the other keyed lookups, so any change to the filter or the
            ' ordering default should be made in all three.
            SQLCmd &= " where VisionObservation = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Using SQLiteCMD As New SqliteCommand(String.Format(SQLCmd, VisionObservation), LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLiteCMD.CommandType = CommandType.Text
                    Using rdr = Await SQLiteCMD.ExecuteReaderAsync
                        While rdr.Read
                            LKSRC.ModelList.Add(VisionWorkflowItemProxy.ReadLookup(rdr))
                        End While
                    End Using
                    Return LKSRC
                Catch ex As Exception
                    LKSRC.Success = False
                    LKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    LKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCMD)
                    Return LKSRC
                End Try
            End Using
        Else
            LKSRC.Success = False
            LKSRC.ErrorContext = SORC.ErrorContext
            Return LKSRC
        End If
    End Function

#End Region

End Class
