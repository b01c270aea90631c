''' <summary>
''' Keeps activity plan time span records in a local SQLite table and exchanges them with a web
''' server through the inherited base proxy calls. ValidateLocalTable must succeed before any local
''' read or write, and every local sync and lookup method calls it first. It creates or rebuilds the
''' table, which takes a "Master" suffix when the master flag is set, and records its construct
''' version in tblSyncTables. The sync methods write server rows into that table, marking each row
''' either as in sync with the server or as changed locally, and they delete rows either outright or
''' by setting RecordDeleted. The lookup methods read only rows whose RecordDeleted is 0, using the
''' LookupSQL text, and map each row through ReadLookup.
''' </summary>
Public Class ActivityPlanTimeSpanProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the inherited APIKey member at whatever value the base proxy gives it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey member; nothing else is set up here.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Validate the Sqlite table.
    ''' </summary>
    ''' <returns>False, the table did not exist and was created.  True the table was validated ok.</returns>
    ''' <remarks>This needs to be called prior to accessing any SQLite data</remarks>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        ' The reply starts as True, so a table already validated in this session, or one found
        ' current and present, returns True; only a drop-and-create path sets it to False at the
        ' end.
        Dim oReply As New Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblActivityPlanTimeSpan"
        ' For example "tblActivityPlanTimeSpan" becomes "tblActivityPlanTimeSpanMaster". The same
        ' two-line naming is repeated in every local method, so renaming the table means changing
        ' each copy.
        If UseMasterDatabase Then TableName += "Master"
        ' ValidatedObjectList works as a cache for the session: once a name is added at the bottom
        ' of this block, later calls skip the version and existence checks entirely.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' Schema version this code builds. If it differs from the stored number, the existing
            ' table is dropped and recreated on the next validation, and any local rows in it are
            ' lost.
            Dim TableConstructVersionNo As Integer = 1
            ' The stored version for this table name. The code treats -1 as "no entry in
            ' tblSyncTables yet", which decides insert versus update further down.
            Dim oListReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If oListReply.Success = False Then
                ' Passes the version lookup failure on, with False as the reply value.
                oReply = oListReply.asServerObjectReplyContext(False)
                Return oReply
            End If
            Dim oTableExist As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If oTableExist.Success = False Then
                Return oTableExist
            End If
            ' Rebuild when the versions differ or the table is missing. For example, stored 0 with
            ' construct 1 drops and recreates the table; stored 1 with an existing table skips
            ' straight to caching the name.
            If oListReply.ReplyObject <> TableConstructVersionNo OrElse oTableExist.ReplyObject = False Then
                ' Only an existing table is dropped, because SQLite reports an error when asked to
                ' drop a table that does not exist.
                If oTableExist.ReplyObject = True Then
                    Dim oDropSql As Tortenix.Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If oDropSql.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = oDropSql.ErrorContext
                        Return oReply
                    End If
                End If
                ' SQLite accepts type names such as [money] and [nvarchar] through type affinity.
                ' Guid columns are text, matching the Guid.ToString writes and Guid.Parse reads
                ' elsewhere in this class. RecordDeleted is NOT NULL with no default, so every
                ' insert must supply it.
                Dim sSQL As New Text.StringBuilder() : With sSQL
                    .AppendLine("CREATE TABLE " & TableName & "(")
                    .AppendLine("  [ActivityPlanTimeSpan] [text]  Not NULL Primary Key, ")
                    .AppendLine("  [ActivityPlan] [text]  Not NULL, ")
                    .AppendLine("  [AcademicYear] [text]  Not NULL, ")
                    .AppendLine("  [ActivityRate] [text]  NULL, ")
                    .AppendLine("  [Discount] [money]  Not NULL, ")
                    .AppendLine("  [InvoicedAmount] [money]  Not NULL, ")
                    .AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
                    .AppendLine("  [Summary] [nvarchar]  Not NULL, ")
                    .AppendLine("  [Status] [nvarchar]  Not NULL, ")
                    .AppendLine("  [ConfirmedDate] [datetime]  NULL, ")
                    .AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    .AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    .AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                End With
                Dim oCreateSql As Tortenix.Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
                If oCreateSql.Success = False Then
                    oReply.Success = False
                    oReply.ErrorContext = oCreateSql.ErrorContext
                    Return oReply
                End If
                sSQL = New Text.StringBuilder() : With sSQL
                    ' The three indexes cover the columns filtered by the lookup-by methods
                    ' further down.
                    .AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
                End With
                oCreateSql = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
                If oCreateSql.Success = False Then
                    oReply.Success = False
                    oReply.ErrorContext = oCreateSql.ErrorContext
                    Return oReply
                End If
                sSQL = New Text.StringBuilder() : With sSQL
                    .AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
                End With
                oCreateSql = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
                If oCreateSql.Success = False Then
                    oReply.Success = False
                    oReply.ErrorContext = oCreateSql.ErrorContext
                    Return oReply
                End If
                sSQL = New Text.StringBuilder() : With sSQL
                    .AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
                End With
                oCreateSql = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
                If oCreateSql.Success = False Then
                    oReply.Success = False
                    oReply.ErrorContext = oCreateSql.ErrorContext
                    Return oReply
                End If
                ' -1 means tblSyncTables has no row for this table yet, so one is inserted.
                ' Otherwise the existing row's VersionNo is overwritten with the construct
                ' version.
                If oListReply.ReplyObject = -1 Then
                    oCreateSql = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableConstructVersionNo & ")")
                    If oCreateSql.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = oCreateSql.ErrorContext
                        Return oReply
                    End If
                Else
                    oCreateSql = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableConstructVersionNo & " where TableName = '" & TableName & "'")
                    If oCreateSql.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = oCreateSql.ErrorContext
                        Return oReply
                    End If
                End If

                ' False tells callers that the table was just created and is therefore empty;
                ' GetActivityPlanTimeSpanToSyncAsync forwards this flag to GetToSyncAsync.
                oReply.ReplyObject = False
            End If
            ' The name is cached only after every step has succeeded. Any early return leaves it
            ' out, so the next call repeats the whole check.
            LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
        End If
        Return oReply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Column names must match the CREATE TABLE
    ''' statement. Guid.Parse throws on text that is not a Guid; every caller in this class runs
    ''' this inside a Try. RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read. The
    ''' Discount, InvoicedAmount, OrderNo, Summary and Status assignments rely on implicit
    ''' conversion from the reader's Object values.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Models.LKActivityPlanTimeSpanModel
        Dim oModel As New Tortenix.Models.LKActivityPlanTimeSpanModel : With oModel
            .ActivityPlanTimeSpan = Guid.Parse(sdr("ActivityPlanTimeSpan"))
            .ActivityPlan = Guid.Parse(sdr("ActivityPlan"))
            .AcademicYear = Guid.Parse(sdr("AcademicYear"))
            ' The nullable helper receives the target type name as a string so that a NULL column
            ' can become an empty nullable value.
            .ActivityRate = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
            .Discount = sdr("Discount")
            .InvoicedAmount = sdr("InvoicedAmount")
            .OrderNo = sdr("OrderNo")
            .Summary = sdr("Summary")
            .Status = sdr("Status")
            .ConfirmedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ConfirmedDate"), "DateTime")
        End With
        Return oModel
    End Function

    ''' <summary>
    ''' Returns the select with no clauses. Every lookup appends its own " where ..." and sort
    ''' order, so this text must not gain a WHERE of its own.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        Return "Select * from " & TableName & ""
    End Function

#Region " Webserver Calls "
    Public Async Function GetActivityPlanTimeSpanListAsync(IncludeArchive As Boolean,
                                        Offset As Integer, Take As Integer,
                                        Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.ActivityPlanTimeSpanModel))
        ' Boolean values format as "True" or "False", so the query string reads, for example,
        ' IncludeArchive=True&Offset=0&Take=50.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the continuation run on any thread instead of the caller's
        ' context. The same pattern is used in every server call in this class.
        Return Await Me.GetListAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan/GetActivityPlanTimeSpanListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanTimeSpanAsync(ActivityPlanTimeSpan As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of Models.ActivityPlanTimeSpanModel))
        Dim Params As String = String.Format("ActivityPlanTimeSpan={0}", ActivityPlanTimeSpan)
        ' The single-item get passes only the controller name as its route, while the list calls
        ' pass a controller/method path.
        Return Await Me.GetAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanTimeSpanByAcademicYearAsync(AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.ActivityPlanTimeSpanModel))
        Dim Params As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await Me.GetListAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan/GetActivityPlanTimeSpanByAcademicYearAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanTimeSpanByActivityRateAsync(ActivityRate As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.ActivityPlanTimeSpanModel))
        Dim Params As String = String.Format("ActivityRate={0}", ActivityRate)
        Return Await Me.GetListAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan/GetActivityPlanTimeSpanByActivityRateAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanTimeSpanByActivityPlanAsync(ActivityPlan As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.ActivityPlanTimeSpanModel))
        Dim Params As String = String.Format("ActivityPlan={0}", ActivityPlan)
        Return Await Me.GetListAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan/GetActivityPlanTimeSpanByActivityPlanAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
    ''' change tracking in place and the same update can be retried.
    ''' </summary>
    Public Async Function UpdateActivityPlanTimeSpanAsync(ActivityPlanTimeSpanModel As Models.ActivityPlanTimeSpanModel, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim oReply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.UpdateAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan", ActivityPlanTimeSpanModel, UseMaster).ConfigureAwait(False)
        If oReply.Success = True Then ActivityPlanTimeSpanModel.AcceptAllChanges()
        Return oReply
    End Function

    ''' <summary>
    ''' This method updates a list of ActivityPlanTimeSpan.  Note:  Only with changes are sent to the server for updating.
    ''' </summary>
    Public Async Function UpdateActivityPlanTimeSpanListAsync(ActivityPlanTimeSpanModels As List(Of Models.ActivityPlanTimeSpanModel),
                                                         Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' An empty input list makes no server call and returns a newly constructed reply. A
        ' Nothing list throws here, because Count is read on it.
        If ActivityPlanTimeSpanModels.Count > 0 Then
            ' The filter keeps only added, modified or deleted models; Or evaluates both checks
            ' for each model. If nothing has changed, an empty list is still sent to
            ' UpdateListAsync.
            Dim oList As List(Of Models.ActivityPlanTimeSpanModel) = ActivityPlanTimeSpanModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim oReply As Tortenix.Xperios.Core.ServerReplyContext = Await Me.UpdateListAsync(Of Models.ActivityPlanTimeSpanModel)("ActivityPlanTimeSpan", oList, UseMaster).ConfigureAwait(False)
            If oReply.Success = True Then
                ' Only the models that were actually sent have their changes accepted. Unchanged
                ' models in the input are left untouched.
                For Each oModel In oList
                    oModel.AcceptAllChanges()
                Next
            End If
            Return oReply
        End If
        Return New Xperios.Core.ServerReplyContext
    End Function

#End Region

#Region " Local Sync Methods "

    Public Async Function GetActivityPlanTimeSpanToSyncAsync(LastSyncDateTime As DateTime,
                                                             Offset As Integer,
                                                             Take As Integer,
                                                             Optional UseMasterDatabase As Boolean = False) _
                                                             As Task(Of Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.syncActivityPlanTimeSpanModel))
        ' The validation result, False when the table has just been created, is passed to
        ' GetToSyncAsync as its second argument together with the sync window and paging values.
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If oReply.Success = True Then
            Return Await Me.GetToSyncAsync(Of Tortenix.Models.syncActivityPlanTimeSpanModel)("ActivityPlanTimeSpan",
                                                                                            oReply.ReplyObject,
                                                                                            LastSyncDateTime,
                                                                                            Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        ' When validation fails, an empty list reply is returned carrying the validation error.
        Dim oFinalReply As New Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.syncActivityPlanTimeSpanModel)
        oFinalReply.SetError(oReply.ErrorContext, "")
        Return oFinalReply
    End Function

    Public Async Function UpdateActivityPlanTimeSpanToSyncAsync(RecordInSync As Boolean,
                                                              syncActivityPlanTimeSpanModel As Models.syncActivityPlanTimeSpanModel,
                                                              Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' Wraps the single model in a one-item list so the insert-or-update rules are kept in one
        ' place.
        Return Await Me.UpdateActivityPlanTimeSpanListToSyncAsync(RecordInSync, New List(Of Models.syncActivityPlanTimeSpanModel) From {syncActivityPlanTimeSpanModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateActivityPlanTimeSpanListToSyncAsync(RecordInSync As Boolean,
                                                              syncActivityPlanTimeSpanModels As List(Of Models.syncActivityPlanTimeSpanModel),
                                                              Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim oDBReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If oDBReply.Success = False Then
            Return oDBReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"

        ' The three commands are built once and reused for each item, with their parameters
        ' cleared before each use. The Finally block disposes all three, including on the early
        ' returns.
        Dim cmdInsertCheck As New Microsoft.Data.Sqlite.SqliteCommand("Select [ActivityPlanTimeSpan] from " & TableName & " where ActivityPlanTimeSpan = @ActivityPlanTimeSpan", LocalDatabase.LocalDatabaseConnection)
        cmdInsertCheck.CommandType = CommandType.Text
        ' The update does not set RecordDeleted, so a row already flagged as deleted locally keeps
        ' that flag when server values are written over it.
        Dim cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [ActivityPlanTimeSpan] = @ActivityPlanTimeSpan,[ActivityPlan] = @ActivityPlan,[AcademicYear] = @AcademicYear,[ActivityRate] = @ActivityRate,[Discount] = @Discount,[InvoicedAmount] = @InvoicedAmount,[OrderNo] = @OrderNo,[Summary] = @Summary,[Status] = @Status,[ConfirmedDate] = @ConfirmedDate,[ModifiedDateTime] = @ModifiedDateTime, " &
                         "[LastSyncDateTime] = @LastSyncDateTime Where  [ActivityPlanTimeSpan]= @ActivityPlanTimeSpan", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text
        ' New rows are always inserted with RecordDeleted set to 0.
        Dim cmdInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([ActivityPlanTimeSpan],[ActivityPlan],[AcademicYear],[ActivityRate],[Discount],[InvoicedAmount],[OrderNo],[Summary],[Status],[ConfirmedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                        "values (@ActivityPlanTimeSpan,@ActivityPlan,@AcademicYear,@ActivityRate,@Discount,@InvoicedAmount,@OrderNo,@Summary,@Status,@ConfirmedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text
        Dim oReply As New Xperios.Core.ServerReplyContext

        Try
            For Each oItem As Tortenix.Models.syncActivityPlanTimeSpanModel In syncActivityPlanTimeSpanModels
                Dim RecordExists As Boolean = False
                ' On a new database the existence query is skipped and every item is inserted. If
                ' the same key appears twice in the list, the second insert violates the primary
                ' key, and the loop stops with an error reply.
                If LocalDatabase.IsNewDatabase = True Then
                    RecordExists = False
                Else
                    cmdInsertCheck.Parameters.Clear()
                    cmdInsertCheck.Parameters.AddWithValue("@ActivityPlanTimeSpan", oItem.ActivityPlanTimeSpan.ToString)
                    Try
                        ' Any returned row marks the record as existing. Because the key is the
                        ' primary key, there is at most one such row.
                        Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmdInsertCheck.ExecuteReaderAsync
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using

                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsertCheck)
                        ' Items processed before the failing one stay written, because no
                        ' transaction wraps the loop. The Finally block still disposes the
                        ' commands.
                        Return oReply
                    End Try
                End If
                If RecordExists = True Then
                    cmdUpdate.Parameters.Clear()
                    Try
                        cmdUpdate.Parameters.AddWithValue("@ActivityPlanTimeSpan", oItem.ActivityPlanTimeSpan.ToString)
                        cmdUpdate.Parameters.AddWithValue("@ActivityPlan", oItem.ActivityPlan.ToString)
                        cmdUpdate.Parameters.AddWithValue("@AcademicYear", oItem.AcademicYear.ToString)
                        cmdUpdate.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(oItem.ActivityRate, "Guid"))
                        cmdUpdate.Parameters.AddWithValue("@Discount", oItem.Discount)
                        cmdUpdate.Parameters.AddWithValue("@InvoicedAmount", oItem.InvoicedAmount)
                        cmdUpdate.Parameters.AddWithValue("@OrderNo", oItem.OrderNo)
                        cmdUpdate.Parameters.AddWithValue("@Summary", oItem.Summary)
                        cmdUpdate.Parameters.AddWithValue("@Status", oItem.Status)
                        cmdUpdate.Parameters.AddWithValue("@ConfirmedDate", ProxyHelper.SetSQLiteNullable(oItem.ConfirmedDate, "DateTime"))
                        ' When the record is in sync, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to now. Otherwise ModifiedDateTime is set to now
                        ' to mark a local change, and the item's own LastSyncDateTime is kept.
                        ' Times are stored as local-time text to the minute, so 14:05:59 is stored
                        ' as 14:05.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oItem.LastSyncDateTime))
                        End If
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        Return oReply
                    End Try
                Else
                    Try
                        ' The insert takes the same parameter values as the update branch, so any
                        ' new column must be added to both commands.
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@ActivityPlanTimeSpan", oItem.ActivityPlanTimeSpan.ToString)
                        cmdInsert.Parameters.AddWithValue("@ActivityPlan", oItem.ActivityPlan.ToString)
                        cmdInsert.Parameters.AddWithValue("@AcademicYear", oItem.AcademicYear.ToString)
                        cmdInsert.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(oItem.ActivityRate, "Guid"))
                        cmdInsert.Parameters.AddWithValue("@Discount", oItem.Discount)
                        cmdInsert.Parameters.AddWithValue("@InvoicedAmount", oItem.InvoicedAmount)
                        cmdInsert.Parameters.AddWithValue("@OrderNo", oItem.OrderNo)
                        cmdInsert.Parameters.AddWithValue("@Summary", oItem.Summary)
                        cmdInsert.Parameters.AddWithValue("@Status", oItem.Status)
                        cmdInsert.Parameters.AddWithValue("@ConfirmedDate", ProxyHelper.SetSQLiteNullable(oItem.ConfirmedDate, "DateTime"))
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oItem.LastSyncDateTime))
                        End If
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        Return oReply
                    End Try
                End If
            Next
        Catch ex As Exception
            oReply.Success = False
            oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
            oReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            cmdInsertCheck.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        ' If no item failed, the reply is returned as constructed. An empty list also returns it
        ' without touching the database.
        Return oReply
    End Function

    ''' <summary>
    ''' An in-sync record is removed outright. Otherwise the row is only flagged with RecordDeleted
    ''' = 1, which hides it from every lookup while the row stays in the table. An unknown id
    ''' affects no rows and returns no error.
    ''' </summary>
    Public Async Function DeleteActivityPlanTimeSpanToSyncAsync(RecordInSync As Boolean,
                                                                    ActivityPlanTimeSpan As Guid,
                                                                    Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim oDBReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If oDBReply.Success = False Then
            Return oDBReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"

        Dim oReply As New Xperios.Core.ServerReplyContext
        If RecordInSync = True Then
            ' The id is bound as its Guid text so that it matches the text stored by the insert.
            Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ActivityPlanTimeSpan] = @ActivityPlanTimeSpan", LocalDatabase.LocalDatabaseConnection)
                cmdDelete.CommandType = CommandType.Text
                Try
                    With cmdDelete
                        .Parameters.AddWithValue("@ActivityPlanTimeSpan", ActivityPlanTimeSpan.ToString)
                        Await .ExecuteNonQueryAsync
                    End With
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using
        Else
            Using cmdDeleteSync As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlanTimeSpan] = @ActivityPlanTimeSpan", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteSync.CommandType = CommandType.Text
                Try
                    With cmdDeleteSync
                        .Parameters.AddWithValue("@ActivityPlanTimeSpan", ActivityPlanTimeSpan.ToString)
                        Await .ExecuteNonQueryAsync
                    End With
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSync)
                End Try
            End Using
        End If
        Return oReply
    End Function

    Public Async Function DeleteActivityPlanTimeSpanListToSyncAsync(RecordInSync As Boolean,
                                                                    syncActivityPlanTimeSpanGuids As List(Of Guid),
                                                                    Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim oDBReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If oDBReply.Success = False Then
            Return oDBReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"

        ' Builds a comma-separated list of quoted Guid texts for the IN clause. For example, two
        ' ids give 'id1','id2'.
        Dim Ids As String = ""
        For Each oItem As Guid In syncActivityPlanTimeSpanGuids
            If Ids <> "" Then Ids += ","
            Ids += "'" & oItem.ToString & "'"
        Next

        Dim oReply As New Xperios.Core.ServerReplyContext
        If RecordInSync = True Then
            ' The ids are written into the SQL text, so this command takes no parameters. As in
            ' the single-id version, in-sync records are removed and other records are only
            ' flagged.
            Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [ActivityPlanTimeSpan] In (" & Ids & ")", LocalDatabase.LocalDatabaseConnection)
                cmdDelete.CommandType = CommandType.Text
                Try
                    With cmdDelete
                        Await .ExecuteNonQueryAsync
                    End With
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using
        Else
            Using cmdDeleteSync As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlanTimeSpan] In (" & Ids & ")", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteSync.CommandType = CommandType.Text
                Try
                    With cmdDeleteSync
                        Await .ExecuteNonQueryAsync
                    End With
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSync)
                End Try
            End Using
        End If
        Return oReply
    End Function

#End Region

#Region " Local Lookup Methods "

    ''' <summary>
    ''' Predicate is placed as raw SQL inside parentheses and combined with RecordDeleted = 0. A
    ''' blank Predicate returns every row not flagged as deleted. Validation failures and query
    ''' errors are returned in the reply rather than thrown.
    ''' </summary>
    Public Async Function ActivityPlanTimeSpanLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel))
        Dim oResponse As New Models.ServerLKModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel)
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        If oReply.Success = True Then
            Dim SqlText As String = ""
            Dim SortOrder As String = Me.GetLookupListSortOrder
            ' The default sort is qualified with the table name, for example "order by
            ' tblActivityPlanTimeSpan.ActivityPlan".
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".ActivityPlan"
            SqlText = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SqlText += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' For example, Predicate "Status = 'Open'" gives "Select * from
                ' tblActivityPlanTimeSpan where (Status = 'Open') and
                ' tblActivityPlanTimeSpan.RecordDeleted = 0 order by
                ' tblActivityPlanTimeSpan.ActivityPlan".
                SqlText += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using cmdTimeDayActibityCategory As New Microsoft.Data.Sqlite.SqliteCommand(SqlText, LocalDatabase.LocalDatabaseConnection)
                Try
                    With cmdTimeDayActibityCategory
                        .CommandType = CommandType.Text
                        Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await .ExecuteReaderAsync
                            While sdr.Read
                                oResponse.ModelList.Add(ReadLookup(sdr))
                            End While
                        End Using
                    End With
                Catch ex As Exception
                    oResponse.Success = False
                    oResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    oResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdTimeDayActibityCategory)
                End Try
            End Using
        Else
            oResponse.Success = False
            oResponse.ErrorContext = oReply.ErrorContext
        End If
        Return oResponse
    End Function

    Public Async Function ActivityPlanTimeSpanLookupItemAsync(ID As Guid,
                                                        Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of Models.LKActivityPlanTimeSpanModel))
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        ' Returns a failed reply carrying the validation error, without touching the database.
        If oReply.Success = False Then Return New Models.ServerLKModelReplyContext(Of Models.LKActivityPlanTimeSpanModel) With {.Success = False, .ErrorContext = oReply.ErrorContext}
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        Dim oFinalReply As New Models.ServerLKModelReplyContext(Of Models.LKActivityPlanTimeSpanModel)
        ' String.Format puts the Guid text in place of {0}. A missing or flagged row leaves Model
        ' as the reply was constructed, and Success is left unchanged.
        Using cmdLookup As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where ActivityPlanTimeSpan = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmdLookup
                    .CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmdLookup.ExecuteReaderAsync
                        While sdr.Read
                            ' The key is the primary key, so at most one row is read. Had there
                            ' been several, the last row read would win.
                            oFinalReply.Model = ReadLookup(sdr)
                        End While
                    End Using
                End With
            Catch ex As Exception
                oFinalReply.Success = False
                oFinalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                oFinalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLookup)
            End Try
        End Using
        Return oFinalReply
    End Function

    Public Async Function ActivityPlanTimeSpanLookupByAcademicYearAsync(AcademicYear As Guid,
                                                                        Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel))
        Dim oResponse As New Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel)
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        If oReply.Success = False Then
            oResponse.Success = False : oResponse.ErrorContext = oReply.ErrorContext : Return oResponse
        End If
        Dim SqlText As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        ' Unlike the general lookup, this default sort is not qualified with the table name.
        If SortOrder = "" Then SortOrder = "order by ActivityPlan"
        SqlText = Me.LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format on the next line. There the Guid formats
        ' to the same hyphenated text that the sync methods store.
        SqlText += " where AcademicYear = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using cmdTimeDayActibityCategory As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SqlText, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmdTimeDayActibityCategory
                    .CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await .ExecuteReaderAsync
                        While sdr.Read
                            oResponse.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                oResponse.Success = False
                oResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                oResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdTimeDayActibityCategory)
            End Try
        End Using
        Return oResponse
    End Function

    Public Async Function ActivityPlanTimeSpanLookupByActivityRateAsync(ActivityRate As Guid,
                                                                        Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel))
        Dim oResponse As New Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel)
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        If oReply.Success = False Then
            oResponse.Success = False : oResponse.ErrorContext = oReply.ErrorContext : Return oResponse
        End If
        Dim SqlText As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        ' This uses the same sort default and the same {0} substitution as the academic year
        ' lookup.
        If SortOrder = "" Then SortOrder = "order by ActivityPlan"
        SqlText = Me.LookupSQL(UseMasterDatabase)
        SqlText += " where ActivityRate = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using cmdTimeDayActibityCategory As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SqlText, ActivityRate), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmdTimeDayActibityCategory
                    .CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await .ExecuteReaderAsync
                        While sdr.Read
                            oResponse.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                oResponse.Success = False
                oResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                oResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdTimeDayActibityCategory)
            End Try
        End Using
        Return oResponse
    End Function

    Public Async Function ActivityPlanTimeSpanLookupByActivityPlanAsync(ActivityPlan As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel))
        Dim oResponse As New Xperios.Core.ServerModelListReplyContext(Of Models.LKActivityPlanTimeSpanModel)
        Dim oReply As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityPlanTimeSpan"
        If UseMasterDatabase Then TableName += "Master"
        If oReply.Success = False Then
            oResponse.Success = False : oResponse.ErrorContext = oReply.ErrorContext : Return oResponse
        End If
        Dim SqlText As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then SortOrder = "order by ActivityPlan"
        ' As in the other lookup-by methods, only rows not flagged as deleted are returned,
        ' through the shared LookupSQL text.
        SqlText = Me.LookupSQL(UseMasterDatabase)
        SqlText += " where ActivityPlan = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using cmdTimeDayActibityCategory As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SqlText, ActivityPlan), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmdTimeDayActibityCategory
                    .CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await .ExecuteReaderAsync
                        While sdr.Read
                            oResponse.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                oResponse.Success = False
                oResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                oResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdTimeDayActibityCategory)
            End Try
        End Using
        Return oResponse
    End Function

#End Region

End Class
