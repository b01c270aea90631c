' Keeps group equipment orders in two places: a remote service reached through the inherited list,
' get, update and sync helpers, and a local SQLite table that is rebuilt when its stored schema
' version is not 6. Every local method first calls ValidateLocalTable, which creates the table if
' needed and records the name in LocalDatabase.ValidatedObjectList so later calls skip the check.
' Sync methods then write server rows into the table, either marking them as in step with the
' server or stamping a pending modification time. Lookup methods read rows that are not
' soft-deleted back into LKGroupEquipmentOrderModel objects through ReadLookup. The UseMaster and
' UseMasterDatabase flags switch every table name to the one with the "Master" suffix.
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Proxy for group equipment orders; connection, API key, error building and the generic remote
''' calls come from TortenixBaseProxy.
''' </summary>
Public Class GroupEquipmentOrderProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Builds a proxy that keeps whatever APIKey the base constructor leaves in place.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the base constructor first and then overwrites APIKey, so the key given here wins over
    ''' any default the base sets.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists at schema version 6. ReplyObject is True when the table
    ''' was already valid, or was checked earlier in this session. It is False when the table was
    ''' just dropped and rebuilt empty. Success is False when any step fails, and the error context
    ''' of that step is returned.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim Reply As New ServerObjectReplyContext(Of Boolean)
        Reply.ReplyObject = True

        Dim TableName As String = "tblGroupEquipmentOrder"

        ' Master and normal tables are validated and versioned separately, because each name gets
        ' its own entry in ValidatedObjectList and tblSyncTables.
        If UseMasterDatabase then TableName &= "Master"

        ' Validation runs at most once per table name per LocalDatabase session; after a success
        ' the name is in the list and the method returns True at once.
        If NOT LocalDatabase.ValidatedObjectList.Contains(TableName) then
            ' Expected schema version. It has to match the value written to tblSyncTables below,
            ' or the table would be rebuilt on every new session.
            Dim CorrectVersionNo As Integer = 6
            Dim sr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' If the stored version cannot be read, the failure is passed on as a Boolean reply
            ' carrying False.
            If NOT sr.Success then
                Reply = sr.AsServerObjectReplyContext(Of Boolean)(false)
                Return Reply
            End If

            Dim TableExists AS ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If NOT TableExists.Success then
                Return TableExists
            End If

                ' Rebuild when the version differs or the table is missing. Example: stored
                ' version 5 with the table present means drop, create, add three indexes, update
                ' the version row to 6, and return False.
                If sr.ReplyObject <> CorrectVersionNo OrElse NOT TableExists.ReplyObject then
                    ' Only drop an existing table; dropping a missing one would fail and stop the
                    ' rebuild.
                    If TableExists.ReplyObject then
                        Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                        If NOT DropReply.Success then
                            Reply.Success = False
                            Reply.ErrorContext = DropReply.ErrorContext
                            Return Reply
                        End If
                    End If

                    ' GUID columns are stored as text holding Guid.ToString, which is how the sync
                    ' and lookup methods write and compare them. RecordDeleted is the soft-delete
                    ' flag; ModifiedDateTime and LastSyncDateTime carry the sync state.
                    Dim CreateTableSQL As New System.Text.StringBuilder
                    CreateTableSQL.AppendLine("CREATE TABLE " & TableName & "(")
                    CreateTableSQL.AppendLine("  [GroupEquipmentOrder] [text]  Not NULL Primary Key, ")
                    CreateTableSQL.AppendLine("  [GroupMemberID] [text]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [GroupEquipment] [text]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [OrderDate] [datetime]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [Size] [nvarchar]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [Qty] [int]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [VATRate] [real]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [VATValue] [money]  Not NULL, ")
                    CreateTableSQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                    CreateTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    CreateTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    CreateTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                    If NOT CreateReply.Success then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If


                    ' Indexes on GroupEquipment, GroupMemberID and InvoiceTransID serve the three
                    ' LookupBy methods, which filter on exactly these columns.
                    CreateTableSQL = New System.Text.StringBuilder
                    CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_GroupEquipment On " & TableName & " (GroupEquipment)")
                    CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                    If NOT CreateReply.Success then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If

                    CreateTableSQL = New System.Text.StringBuilder
                    CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
                    CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                    If NOT CreateReply.Success then
                        Reply.Success = False
                        Reply.ErrorContext = CreateReply.ErrorContext
                        Return Reply
                    End If

                ' Still inside the rebuild branch, so this index is only created on a freshly
                ' built table.
                CreateTableSQL = New System.Text.StringBuilder
                CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                If NOT CreateReply.Success then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If

                ' A version of -1 is handled as the table having no row yet in tblSyncTables, so
                ' one is inserted; any other value updates the existing row to 6.
                If sr.ReplyObject = -1 then
                        CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',6)")
                        If NOT CreateReply.Success then
                            Reply.Success = False
                            Reply.ErrorContext = CreateReply.ErrorContext
                            Return Reply
                        End If
                    Else
                        CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=6 where TableName = '" & TableName & "'")
                        If NOT CreateReply.Success then
                            Reply.Success = False
                            Reply.ErrorContext = CreateReply.ErrorContext
                            Return Reply
                        End If
                    End If
                ' Tells callers the table was just rebuilt and holds no rows.
                Reply.ReplyObject = False
            End if

            ' Reached only when every step succeeded. Any failure returned earlier, so the name
            ' stays out of the list and the next call validates again.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")


        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so it works with the Select *
    ''' built by LookupSQL. Text GUID columns are parsed back with Guid.Parse, and a malformed value
    ''' throws, which the calling lookup's catch turns into a failed reply. InvoiceTransID may be
    ''' NULL and goes through the nullable helper. ModifiedDateTime, LastSyncDateTime and
    ''' RecordDeleted are not copied into the model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKGroupEquipmentOrderModel
        Dim Model As New LKGroupEquipmentOrderModel

        Model.GroupEquipmentOrder = Guid.Parse(sdr.Item("GroupEquipmentOrder"))
        Model.GroupMemberID = Guid.Parse(sdr.Item("GroupMemberID"))
        Model.GroupEquipment = Guid.Parse(sdr.Item("GroupEquipment"))
        ' The remaining columns are assigned straight from the reader, relying on VB's implicit
        ' conversion to the model's property types.
        Model.OrderDate = sdr.Item("OrderDate")
        Model.Size = sdr.Item("Size")
        Model.Qty = sdr.Item("Qty")
        Model.GoodsValue = sdr.Item("GoodsValue")
        Model.VATRate = sdr.Item("VATRate")
        Model.VATValue = sdr.Item("VATValue")
        Model.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("InvoiceTransID"), "Guid")
        Return Model
    End Function

    ''' <summary>
    ''' Base query without a where clause. Every lookup appends its own filter and the RecordDeleted
    ''' condition to this string.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"

        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Remote list query. The arguments go out as a query string; for example IncludeArchive True,
    ''' Offset 0, Take 50 gives "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim Args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderListAsync", Args, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Fetches one order from the remote service by key. The Guid is formatted in its default
    ''' hyphenated form.
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderAsync(ByVal GroupEquipmentOrder As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GroupEquipmentOrderModel))
        Dim Args As String = String.Format("GroupEquipmentOrder={0}", GroupEquipmentOrder)
        Return Await GetAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", Args, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Remote list of orders for one piece of group equipment, passed as the GroupEquipment
    ''' argument.
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderByGroupEquipmentAsync(ByVal GroupEquipment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim Args As String = String.Format("GroupEquipment={0}", GroupEquipment)
        Return Await GetListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderByGroupEquipmentAsync", Args, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Remote list of orders for one group member, passed as the GroupMemberID argument.
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim Args As String = String.Format("GroupMemberID={0}", GroupMemberID)
        Return Await GetListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderByGroupMemberIDAsync", Args, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Remote list of orders tied to one invoice transaction, passed as the InvoiceTransID
    ''' argument.
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim Args As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderByInvoiceTransIDAsync", Args, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Sends one model to the remote service. Change flags are cleared only after a successful
    ''' reply, so a failed model keeps its pending state and can be sent again.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentOrderAsync(ByVal GroupEquipmentOrderModel As GroupEquipmentOrderModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", GroupEquipmentOrderModel, UseMaster).ConfigureAwait(false)
        If Reply.Success then
            GroupEquipmentOrderModel.AcceptAllChanges
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. Unchanged models are neither sent
    ''' nor reset. The list must not be Nothing, because its Count is read first.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentOrderListAsync(ByVal GroupEquipmentOrderModels As List(Of GroupEquipmentOrderModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        If GroupEquipmentOrderModels.Count > 0 Then
            Dim cmd As List(Of GroupEquipmentOrderModel)
            ' A non-empty list with no changed models still calls UpdateListAsync, with an empty
            ' list.
            cmd = (From m as GroupEquipmentOrderModel In GroupEquipmentOrderModels Where m.IsAddedOrModified OR m.IsDeleted).ToList
            Reply = Await UpdateListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", cmd, UseMaster).ConfigureAwait(false)
            If Reply.Success then
                ' Only the models actually sent have their change flags accepted.
                For each cmdModel as GroupEquipmentOrderModel in cmd
                    cmdModel.AcceptAllChanges
                Next
            End If
        Else
            ' An empty input makes no server call and returns a fresh reply with its default
            ' status.
            Reply = New ServerReplyContext
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Validates the local table before pulling changes from the server. The base method receives
    ''' whether the table was intact (True) or just rebuilt empty (False).
    ''' </summary>
    Public Async Function GetGroupEquipmentOrderToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGroupEquipmentOrderModel))
        Dim ValidateLocalTableRet As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableRet.Success then
            Return await GetToSyncAsync(Of syncGroupEquipmentOrderModel)("GroupEquipmentOrder", ValidateLocalTableRet.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(false)
        Else
            Dim ErrorReply as New ServerLKModelListReplyContext(Of syncGroupEquipmentOrderModel)
            ' A validation failure is returned as an error reply and the server is not contacted.
            ErrorReply.SetError(ValidateLocalTableRet.ErrorContext, "")
            Return ErrorReply
        End If
    End Function

    ''' <summary>
    ''' Wraps a single model in a one-item list so that single and batch upserts share the same
    ''' code.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentOrderToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupEquipmentOrderModel As syncGroupEquipmentOrderModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateGroupEquipmentOrderListToSyncAsync(RecordInSync, New List(Of syncGroupEquipmentOrderModel) From {syncGroupEquipmentOrderModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts server rows into the local table one model at a time. It checks whether each key
    ''' exists, then runs the update or the insert. The three commands are built once and their
    ''' parameters are cleared for each model. The first failing model stops the loop; models
    ''' already written stay written, and the reply carries the failing command's text.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentOrderListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupEquipmentOrderModels As List(Of syncGroupEquipmentOrderModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If NOT validation.Success Then Return validation.ToServerReplyContext

        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"


        ' Existence check by primary key; the key is bound as text, the same form the insert
        ' stores.
        Dim sel As New Microsoft.Data.Sqlite.SqliteCommand("Select [GroupEquipmentOrder] from " & TableName & " where GroupEquipmentOrder = @GroupEquipmentOrder", LocalDatabase.LocalDatabaseConnection)
        sel.CommandType = CommandType.Text

        ' Updates every data column plus the two sync timestamps but leaves RecordDeleted alone,
        ' so a row that is soft-deleted locally stays hidden after an update.
        Dim upd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set " & _
                "[GroupEquipmentOrder] = @GroupEquipmentOrder," & _
                "[GroupMemberID] = @GroupMemberID," & _
                "[GroupEquipment] = @GroupEquipment," & _
                "[OrderDate] = @OrderDate," & _
                "[Size] = @Size," & _
                "[Qty] = @Qty," & _
                "[GoodsValue] = @GoodsValue," & _
                "[VATRate] = @VATRate," & _
                "[VATValue] = @VATValue," & _
                "[InvoiceTransID] = @InvoiceTransID," & _
                "[ModifiedDateTime] = @ModifiedDateTime, " & _
                "[LastSyncDateTime] = @LastSyncDateTime " & _
                "Where  [GroupEquipmentOrder]= @GroupEquipmentOrder", LocalDatabase.LocalDatabaseConnection)

        upd.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        Dim ins As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & _
                    "([GroupEquipmentOrder],[GroupMemberID],[GroupEquipment],[OrderDate],[Size],[Qty],[GoodsValue],[VATRate],[VATValue],[InvoiceTransID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " & _
                    "values (@GroupEquipmentOrder,@GroupMemberID,@GroupEquipment,@OrderDate,@Size,@Qty,@GoodsValue,@VATRate,@VATValue,@InvoiceTransID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        ins.CommandType = CommandType.Text
        Dim result as New ServerReplyContext

        Try
            For Each Model As syncGroupEquipmentOrderModel In syncGroupEquipmentOrderModels
                Dim FoundRecord AS Boolean = False

                ' For a database flagged as new the existence check is skipped, so FoundRecord
                ' stays False and every model is inserted.
                If NOT LocalDatabase.IsNewDatabase then
                    sel.Parameters.Clear()
                    sel.Parameters.AddWithValue("@GroupEquipmentOrder", Model.GroupEquipmentOrder.ToString)

                    Try
                        Using dr As Microsoft.Data.Sqlite.SqliteDataReader = Await sel.ExecuteReaderAsync
                            ' The loop only records that at least one row matched; the key is a
                            ' primary key, so at most one can.
                            While dr.Read
                                FoundRecord = True
                            End While
                        End Using
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sel)
                        Return result
                    End Try
                End If

                If FoundRecord Then
                    upd.Parameters.Clear()
                    Try
                        upd.Parameters.AddWithValue("@GroupEquipmentOrder",Model.GroupEquipmentOrder.ToString)
                        upd.Parameters.AddWithValue("@GroupMemberID",Model.GroupMemberID.ToString)
                        upd.Parameters.AddWithValue("@GroupEquipment",Model.GroupEquipment.ToString)
                        ' Dates are stored as text at minute precision; a time of 14:05:37 is
                        ' written as 14:05, with seconds dropped.
                        upd.Parameters.AddWithValue("@OrderDate",String.Format("{0:yyyy-MM-dd HH:mm}", Model.OrderDate))
                        upd.Parameters.AddWithValue("@Size",Model.Size)
                        upd.Parameters.AddWithValue("@Qty",Model.Qty)
                        upd.Parameters.AddWithValue("@GoodsValue",Model.GoodsValue)
                        upd.Parameters.AddWithValue("@VATRate",Model.VATRate)
                        upd.Parameters.AddWithValue("@VATValue",Model.VATValue)
                        ' A missing InvoiceTransID becomes a database NULL through the nullable
                        ' helper; the column allows NULL.
                        upd.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(Model.InvoiceTransID,"Guid"))

                        ' In-sync rows get a NULL ModifiedDateTime and LastSyncDateTime set to
                        ' now, which marks them as matching the server. Otherwise ModifiedDateTime
                        ' is set to now to flag a pending local change, and the model's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync Then
                            upd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            upd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            upd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            upd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                        End If

                        Await upd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(upd)
                        Return result
                    End Try
                Else
                    Try
                        ins.Parameters.Clear()
                        ins.Parameters.AddWithValue("@GroupEquipmentOrder",Model.GroupEquipmentOrder.ToString)
                        ins.Parameters.AddWithValue("@GroupMemberID",Model.GroupMemberID.ToString)
                        ins.Parameters.AddWithValue("@GroupEquipment",Model.GroupEquipment.ToString)
                        ins.Parameters.AddWithValue("@OrderDate",String.Format("{0:yyyy-MM-dd HH:mm}", Model.OrderDate))
                        ins.Parameters.AddWithValue("@Size",Model.Size)
                        ins.Parameters.AddWithValue("@Qty",Model.Qty)
                        ins.Parameters.AddWithValue("@GoodsValue",Model.GoodsValue)
                        ins.Parameters.AddWithValue("@VATRate",Model.VATRate)
                        ins.Parameters.AddWithValue("@VATValue",Model.VATValue)
                        ins.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(Model.InvoiceTransID,"Guid"))

                        If RecordInSync Then
                            ins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ins.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            ins.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ins.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}",  Model.LastSyncDateTime))
                        End If

                        Await ins.ExecuteNonQueryAsync

                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ins)
                        ' Leaves the loop instead of returning, so the Finally block still
                        ' disposes the commands and result goes back with the insert error.
                        Exit For
                    End Try
                    
                End If

            Next
        Catch ex As Exception
            result.Success = False
            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            result.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            sel.Dispose()
            upd.Dispose()
            ins.Dispose()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Removes one local row. With RecordInSync the row is physically deleted. Otherwise
    ''' RecordDeleted is set to 1, which hides the row from every lookup while keeping it in the
    ''' table. Errors are captured into the reply rather than thrown, and a key that matches no row
    ''' is not an error.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentOrderToSyncAsync(ByVal RecordInSync As Boolean, ByVal GroupEquipmentOrder As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If NOT validation.Success Then Return validation.ToServerReplyContext

        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"


        Dim result as New ServerReplyContext
        If RecordInSync then
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [GroupEquipmentOrder] = @GroupEquipmentOrder", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@GroupEquipmentOrder", GroupEquipmentOrder.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipmentOrder] = @GroupEquipmentOrder", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@GroupEquipmentOrder", GroupEquipmentOrder.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        
        End If
        Return result

    End Function

    ''' <summary>
    ''' Batch form of the delete. The keys are inlined as a quoted, comma-separated list inside an
    ''' IN clause rather than bound as parameters. With RecordInSync the rows are deleted, otherwise
    ''' they are flagged with RecordDeleted = 1.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentOrderListToSyncAsync(ByVal RecordInSync As Boolean,ByVal syncGroupEquipmentOrderGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If NOT validation.Success Then Return validation.ToServerReplyContext

        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"


        Dim IDList As String = ""
        ' Two Guids a and b give the text 'a','b'. An empty input list leaves IDList as an empty
        ' string.
        For Each ID AS Guid In syncGroupEquipmentOrderGuids
            If IDList <> "" then IDList &= ","
            IDList &= "'" & ID.ToString & "'"
        Next
        

        Dim result as New ServerReplyContext

        If RecordInSync then
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [GroupEquipmentOrder] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipmentOrder] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If


        Return result

    End Function

    ''' <summary>
    ''' Returns every row that is not soft-deleted, optionally narrowed by a caller-supplied SQL
    ''' condition. Validation runs first and its failure is passed on. Rows are read in order, and
    ''' each one goes through ReadLookup.
    ''' </summary>
    Public Async Function GroupEquipmentOrderLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase AS Boolean = false) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim ModelList As New ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"

        If validation.Success then

            Dim Pred As String = ""

            ' GetLookupListSortOrder is appended as it stands, so a non-empty value must already
            ' start with "order by". Empty falls back to ordering by GroupMemberID.
            Dim SortOrder = GetLookupListSortOrder
            If SortOrder = "" then SortOrder = "order by " & TableName & ".GroupMemberID"

            Pred = LookupSQL(UseMasterDatabase)

            ' Example with Predicate "Qty > 1": Select * from tblGroupEquipmentOrder where (Qty >
            ' 1) and tblGroupEquipmentOrder.RecordDeleted = 0 order by
            ' tblGroupEquipmentOrder.GroupMemberID.
            If Predicate = "" then
                Pred &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The caller's condition is wrapped in parentheses so an OR inside it cannot
                ' bypass the RecordDeleted filter.
                Pred &= " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using Sql As New Microsoft.Data.Sqlite.SqliteCommand(Pred, LocalDatabase.LocalDatabaseConnection)

                Try
                    Sql.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await Sql.ExecuteReaderAsync
                        While sdr.Read
                            ModelList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Success keeps its default value here; an empty result is an empty ModelList,
                    ' not an error.
                    Return ModelList
                Catch ex As Exception
                    ModelList.Success = False
                    ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sql)
                    Return ModelList
                End Try
            End Using

        Else
            ' On validation failure no query runs and the validation error is returned.
            ModelList.Success = False
            ModelList.ErrorContext = validation.ErrorContext
            Return ModelList
        End If


    End Function

    ''' <summary>
    ''' Reads one row by key, hiding soft-deleted rows. When no row matches, Model is left unset and
    ''' the reply carries no error, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function GroupEquipmentOrderLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase AS Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel))

        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If NOT validation.Success then Return New ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel) With {.Success = False, .ErrorContext = validation.ErrorContext}

        Dim TableName As String = "tblGroupEquipmentOrder"

        If UseMasterDatabase then TableName &= "Master"

        Dim ModelList As New ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel)
        ' The key is formatted into the SQL as quoted text matching the stored Guid.ToString form.
        Using Sql As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where GroupEquipmentOrder = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Try
                Sql.CommandType = CommandType.Text
                Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await Sql.ExecuteReaderAsync
                    ' The key is the primary key, so at most one row is read; if there were more,
                    ' the last one would win.
                    While sdr.Read
                        ModelList.Model = ReadLookup(sdr)
                    End While
                End Using
                Return ModelList
            Catch ex As Exception
                ModelList.Success = False
                ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sql)
                Return ModelList
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Returns the rows that are not soft-deleted for one piece of group equipment, using the
    ''' GroupEquipment index. Its reply type is ServerModelListReplyContext, unlike
    ''' GroupEquipmentOrderLookupAsync.
    ''' </summary>
    Public Async Function GroupEquipmentOrderLookupByGroupEquipmentAsync(ByVal GroupEquipment As Guid, Optional UseMasterDatabase AS Boolean = false) As Task(Of ServerModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If NOT validation.Success Then
            ModelList.Success = False
            ModelList.ErrorContext = validation.ErrorContext
            Return ModelList
        Else

            Dim Pred As String = ""
            Dim TableName As String = "tblGroupEquipmentOrder"

            If UseMasterDatabase then TableName &= "Master"


            Dim SortOrder = GetLookupListSortOrder
            ' The fallback sort is not qualified by table name, unlike the general lookup; the
            ' query reads a single table, so the meaning is the same.
            If SortOrder = "" then SortOrder = "order by GroupMemberID"

            Pred = LookupSQL(UseMasterDatabase)

            ' The {0} placeholder is filled by String.Format below. The whole SQL text, including
            ' the sort order, goes through String.Format, so it must not contain other brace
            ' characters.
            Pred &= " where GroupEquipment = '{0}'" & " and " & TableName & ".RecordDeleted=0 " & SortOrder

            ' The Guid is formatted in its default hyphenated form, the same text that the sync
            ' insert and update write.
            Using sql As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Pred,GroupEquipment), LocalDatabase.LocalDatabaseConnection)
                Try
                    sql.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sql.ExecuteReaderAsync
                        While sdr.Read
                            ModelList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception

                    ModelList.Success = False

                    ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                    Return ModelList

                End Try
            End Using
        End If

    End Function

    ''' <summary>
    ''' Same pattern as the GroupEquipment lookup, filtered on GroupMemberID and served by its own
    ''' index.
    ''' </summary>
    Public Async Function GroupEquipmentOrderLookupByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional UseMasterDatabase AS Boolean = false) As Task(Of ServerModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If NOT validation.Success Then
            ModelList.Success = False
            ModelList.ErrorContext = validation.ErrorContext
            Return ModelList
        Else

            Dim Pred As String = ""
            Dim TableName As String = "tblGroupEquipmentOrder"

            If UseMasterDatabase then TableName &= "Master"


            Dim SortOrder = GetLookupListSortOrder
            If SortOrder = "" then SortOrder = "order by GroupMemberID"

            Pred = LookupSQL(UseMasterDatabase)

            ' The member key fills {0} as quoted text; soft-deleted rows are excluded.
            Pred &= " where GroupMemberID = '{0}'" & " and " & TableName & ".RecordDeleted=0 " & SortOrder

            Using sql As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Pred,GroupMemberID), LocalDatabase.LocalDatabaseConnection)
                Try
                    sql.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sql.ExecuteReaderAsync
                        While sdr.Read
                            ModelList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception

                    ModelList.Success = False

                    ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                    Return ModelList

                End Try
            End Using
        End If

    End Function

    ''' <summary>
    ''' Same pattern again, filtered on InvoiceTransID. Rows whose InvoiceTransID is NULL never
    ''' match, because the filter compares against a quoted Guid.
    ''' </summary>
    Public Async Function GroupEquipmentOrderLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional UseMasterDatabase AS Boolean = false) As Task(Of ServerModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If NOT validation.Success Then
            ModelList.Success = False
            ModelList.ErrorContext = validation.ErrorContext
            Return ModelList
        Else

            Dim Pred As String = ""
            Dim TableName As String = "tblGroupEquipmentOrder"

            If UseMasterDatabase then TableName &= "Master"


            Dim SortOrder = GetLookupListSortOrder
            If SortOrder = "" then SortOrder = "order by GroupMemberID"

            Pred = LookupSQL(UseMasterDatabase)

            ' The invoice key fills {0} as quoted text, with the RecordDeleted filter and the sort
            ' appended.
            Pred &= " where InvoiceTransID = '{0}'" & " and " & TableName & ".RecordDeleted=0 " & SortOrder

            Using sql As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Pred,InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
                Try
                    sql.CommandType = CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await sql.ExecuteReaderAsync
                        While sdr.Read
                            ModelList.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception

                    ModelList.Success = False

                    ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                    Return ModelList

                End Try
            End Using
        End If

    End Function
End Class
