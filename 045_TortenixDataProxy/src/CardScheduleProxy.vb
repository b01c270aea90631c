' Keeps a local SQLite copy of card schedule records in step with a web service, and wraps that
' service's card schedule routes. ValidateLocalTable has to succeed before any local read or
' write. It builds or rebuilds tblCardSchedule, or tblCardScheduleMaster when the master flag is
' set, records the schema version in tblSyncTables and remembers the table name in
' LocalDatabase.ValidatedObjectList. Records fetched through GetCardScheduleToSyncAsync are
' written locally by the ToSync upserts, removed or flagged by the ToSync deletes, and read back
' as LKCardScheduleModel by four lookups that share ReadLookup and skip rows whose RecordDeleted
' is 1. The other methods build query strings and pass them, with a route name, to base class
' helpers.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Globalization
Imports System.Text
Public Class CardScheduleProxy
    Inherits Tortenix.DataProxy.TortenixBaseProxy

    ''' <summary>
    ''' Plain constructor that defers all set-up to the base proxy.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the base parameterless constructor implicitly, then stores the key in the inherited
    ''' APIKey property.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table was already at the expected version, and False when
    ''' it had to be created or rebuilt. GetCardScheduleToSyncAsync passes that flag on, so callers
    ''' can tell a freshly emptied table from an existing one.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim response As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Schema version expected for this table. Raising it makes the next validation drop and
        ' rebuild the table, which discards every local row.
        Dim LocalTableVersionNo As Integer = 1
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            ' The master flag selects a separate physical table, tblCardScheduleMaster, with its
            ' own version row and its own index names.
            strTableName = String.Concat(strTableName, "Master")
        End If
        ' Validation runs once per table name for as long as the name stays in
        ' ValidatedObjectList. The name is only added after every step succeeds, so any failure
        ' makes the next call try again.
        If LocalDatabase.ValidatedObjectList.Contains(strTableName) = False Then
            ' A stored version of -1 sends the code down the insert branch further on, because no
            ' version row exists yet to update.
            Dim localVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If localVersionNo.Success = False Then
                response = localVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return response
            End If
            Dim tableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName)
            If tableExists.Success = False Then
                ' The TableExists reply already has the Boolean type, so it is returned as it
                ' stands, with its own Success and ErrorContext.
                Return tableExists
            End If
            ' Rebuilds when either the version differs or the table is missing. For example, a
            ' stored version of 0 against the expected 1 rebuilds even though the table exists.
            If localVersionNo.ReplyObject <> LocalTableVersionNo OrElse tableExists.ReplyObject = False Then
                ' The old table is dropped first because the CREATE TABLE below has no IF NOT
                ' EXISTS and would fail on a name that is already taken.
                If tableExists.ReplyObject Then
                    Dim deleteTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(String.Concat("Drop table ",
                                                                                        strTableName, ""))
                    If deleteTable.Success = False Then
                        response.Success = False
                        response.ErrorContext = deleteTable.ErrorContext
                        Return response
                    End If
                End If
                ' create the database    
                Dim sb As New StringBuilder
                ' SQLite derives column affinity from these declared type names, so money,
                ' nvarchar, nchar, datetime and boolean are accepted without error. Guids are kept
                ' as text and dates as formatted strings.
                sb.AppendLine(String.Concat("CREATE TABLE ", strTableName, "("))
                ' CardSchedule is the key used by every upsert, delete and single-item lookup in
                ' this class.
                sb.AppendLine("  [CardSchedule] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
                sb.AppendLine("  [TotalDue] [money]  Not NULL, ")
                sb.AppendLine("  [DueBy] [datetime]  Not NULL, ")
                sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Debtor] [text]  Not NULL, ")
                sb.AppendLine("  [Status] [nchar]  Not NULL, ")
                sb.AppendLine("  [CustomerRef] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [CardTransRef] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Last4Digits] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [CardType] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Expires] [nvarchar]  Not NULL, ")
                ' RecordDeleted is set to 1 by the non-synced delete paths. Every lookup query
                ' filters on RecordDeleted = 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' These two columns are the only nullable ones. The upserts fill exactly one of
                ' them with the current time, depending on RecordInSync.
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If createTable.Success = False Then
                    response.Success = False
                    response.ErrorContext = createTable.ErrorContext
                    Return response
                End If

                ' create the Indexs for the databases

                sb = New StringBuilder
                ' The index name is prefixed with the table name because SQLite index names share
                ' one namespace across the database. Without the prefix, the normal and master
                ' tables would collide.
                sb.AppendLine(String.Concat("CREATE INDEX ", strTableName, "_InvoiceTransID On ", strTableName, " (InvoiceTransID)"))
                createTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If createTable.Success = False Then
                    response.Success = False
                    response.ErrorContext = createTable.ErrorContext
                    Return response
                End If


                sb = New StringBuilder
                ' Supports the Debtor lookup. The InvoiceTransID index above serves both the
                ' InvoiceTransID lookup and the default sort order.
                sb.AppendLine(String.Concat("CREATE INDEX ", strTableName, "_Debtor On ", strTableName, " (Debtor)"))
                createTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If createTable.Success = False Then
                    response.Success = False
                    response.ErrorContext = createTable.ErrorContext
                    Return response
                End If

                If localVersionNo.ReplyObject = -1 Then
                    ' Records version 1 for a table that had no version row yet.
                    createTable = LocalDatabase.ExecuteLocalSQL(String.Concat("Insert into tblSyncTables values ('", strTableName, "',", LocalTableVersionNo, ")"))
                    If createTable.Success = False Then
                        response.Success = False
                        response.ErrorContext = createTable.ErrorContext
                        Return response
                    End If
                Else
                    ' Overwrites the stored version, for example changing 0 to 1, so the next
                    ' validation finds the table current.
                    createTable = LocalDatabase.ExecuteLocalSQL(String.Concat("Update tblSyncTables Set VersionNo=", LocalTableVersionNo, " where TableName = '", strTableName, "'"))
                    If createTable.Success = False Then
                        response.Success = False
                        response.ErrorContext = createTable.ErrorContext
                        Return response
                    End If
                End If
                ' Marks the table as freshly built, so callers see False even though validation
                ' succeeded.
                response.ReplyObject = False
            End If
            ' Concatenating with an empty string still yields the table name itself.
            LocalDatabase.ValidatedObjectList.Add(String.Concat(strTableName, ""))
        End If
        Return response
    End Function

    ''' <summary>
    ''' Shared so that any reader positioned on a row of either table can be mapped. Guid.Parse
    ''' raises an exception if a key column does not hold a parsable Guid. The lookups call this
    ''' inside their Try blocks, where such exceptions are turned into a failed reply. RecordDeleted
    ''' and the two sync timestamps are not copied into the model.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCardScheduleModel
        Dim model As New LKCardScheduleModel With {
           .CardSchedule = Guid.Parse(sdr.Item("CardSchedule")),
           .InvoiceTransID = Guid.Parse(sdr.Item("InvoiceTransID")),
           .TotalDue = sdr.Item("TotalDue"),
           .DueBy = sdr.Item("DueBy"),
           .Notes = sdr.Item("Notes"),
           .Debtor = Guid.Parse(sdr.Item("Debtor")),
           .Status = sdr.Item("Status"),
           .CustomerRef = sdr.Item("CustomerRef"),
           .CardTransRef = sdr.Item("CardTransRef"),
           .Last4Digits = sdr.Item("Last4Digits"),
           .CardType = sdr.Item("CardType"),
           .Expires = sdr.Item("Expires")
           }
        Return model
    End Function

    ''' <summary>
    ''' Returns every column of the chosen table. The lookup methods append their own where and
    ''' order by clauses to this text.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Return String.Concat("Select * from ", strTableName, "")
    End Function

    'Deals with the webService Calls

    Public Async Function SelectDuePaymentsAsync(DueDate As Date, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardSchedule_SelectDuePaymentsModel))
        ' Converts the date to UTC and sends it as an ISO 8601 text with milliseconds and a Z
        ' suffix. The quoted separators keep the output fixed whatever the current culture's date
        ' separators are.
        Dim Params As String = String.Format("DueDate={0}", DueDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await GetListAsync(Of CardSchedule_SelectDuePaymentsModel)("CardSchedule/SelectDuePaymentsAsync", Params, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function SelectNotificationsAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardSchedule_SelectNotificationsModel))
        ' This route takes no parameters, so an empty parameter string is sent.
        Dim Params As String = String.Format("")
        Return Await GetListAsync(Of CardSchedule_SelectNotificationsModel)("CardSchedule/SelectNotificationsAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleModel))
        ' String.Format renders the Boolean as True or False, giving for example
        ' IncludeArchive=False&Offset=0&Take=50 for the first page of fifty.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of CardScheduleModel)("CardSchedule/GetCardScheduleListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetCardScheduleAsync(CardSchedule As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CardScheduleModel))
        Dim Params As String = String.Format("CardSchedule={0}", CardSchedule)
        ' The single-record fetch uses the bare CardSchedule route through GetAsync. The list
        ' fetches use named sub-routes through GetListAsync.
        Return Await GetAsync(Of CardScheduleModel)("CardSchedule", Params, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetCardScheduleByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleModel))
        Dim Params As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of CardScheduleModel)("CardSchedule/GetCardScheduleByInvoiceTransIDAsync", Params, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetCardScheduleByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleModel))
        Dim Params As String = String.Format("Debtor={0}", Debtor)
        Return Await GetListAsync(Of CardScheduleModel)("CardSchedule/GetCardScheduleByDebtorAsync", Params, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function UpdateCardScheduleAsync(CardScheduleModel As CardScheduleModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim response As ServerReplyContext = Await UpdateAsync(Of CardScheduleModel)("CardSchedule", CardScheduleModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is only cleared after the server accepts the update. A failed call
        ' leaves the model marked as changed, so it can be sent again.
        If response.Success Then CardScheduleModel.AcceptAllChanges()
        Return response
    End Function


    Public Async Function UpdateCardScheduleListAsync(CardScheduleModels As List(Of CardScheduleModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input list returns a default reply without contacting the server.
        If CardScheduleModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent. If none qualify, the
            ' filtered list is empty but is still passed to UpdateListAsync.
            Dim FillteredList As List(Of CardScheduleModel) = CardScheduleModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim response As ServerReplyContext = Await UpdateListAsync(Of CardScheduleModel)("CardSchedule", FillteredList, UseMaster).ConfigureAwait(False)
            If response.Success Then
                ' Clears tracking on the filtered models only, and only after the server has
                ' accepted the batch.
                For Each model As CardScheduleModel In FillteredList
                    model.AcceptAllChanges()
                Next
            End If
            Return response
        Else
            Return New ServerReplyContext
        End If
    End Function


    Public Async Function GetCardScheduleToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCardScheduleModel))
        ' The local table is checked first, so a rebuilt table reports ReplyObject False to
        ' GetToSyncAsync, together with the LastSyncDateTime, Offset and Take paging values.
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success Then
            Return Await GetToSyncAsync(Of syncCardScheduleModel)("CardSchedule", LocalTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim listContext As New ServerLKModelListReplyContext(Of syncCardScheduleModel)
            ' A validation failure is copied into a list reply of the required type, so the caller
            ' gets the same reply shape on both paths.
            listContext.SetError(LocalTable.ErrorContext, "")
            Return listContext
        End If
    End Function


    Public Async Function UpdateCardScheduleToSyncAsync(RecordInSync As Boolean, syncCardScheduleModel As syncCardScheduleModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so that one upsert routine handles both the
        ' single and the batch case.
        Return Await UpdateCardScheduleListToSyncAsync(RecordInSync, New List(Of syncCardScheduleModel) From {syncCardScheduleModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table, one row at a time. A select on the primary key
    ''' decides between update and insert. The three commands are built once and reused for every
    ''' model, with their parameters cleared and refilled each time.
    ''' </summary>
    Public Async Function UpdateCardScheduleListToSyncAsync(RecordInSync As Boolean, syncCardScheduleModels As List(Of syncCardScheduleModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim response As New ServerReplyContext
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then Return LocalTable.ToServerReplyContext
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If

        ' This select only serves to find out whether a row with the key exists. Its selected
        ' value is not used.
        Dim cmdGet As New SqliteCommand(String.Concat("Select [CardSchedule] from ", strTableName, " where CardSchedule = @CardSchedule"), LocalDatabase.LocalDatabaseConnection)
        cmdGet.CommandType = System.Data.CommandType.Text

        ' The update leaves RecordDeleted untouched, so a row already flagged as deleted stays
        ' hidden from lookups after it is updated.
        Dim cmdUpdate As New SqliteCommand(String.Concat("Update ", strTableName, " Set [CardSchedule] = @CardSchedule,[InvoiceTransID] = @InvoiceTransID,[TotalDue] = @TotalDue,[DueBy] = @DueBy,[Notes] = @Notes,[Debtor] = @Debtor,[Status] = @Status,[CustomerRef] = @CustomerRef,[CardTransRef] = @CardTransRef,[Last4Digits] = @Last4Digits,[CardType] = @CardType,[Expires] = @Expires,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CardSchedule]= @CardSchedule"), LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = System.Data.CommandType.Text

        ' New rows always start with RecordDeleted set to 0.
        Dim cmdInsert As New SqliteCommand(String.Concat("Insert into ", strTableName, "(", "[CardSchedule],[InvoiceTransID],[TotalDue],[DueBy],[Notes],[Debtor],[Status],[CustomerRef],[CardTransRef],[Last4Digits],[CardType],[Expires],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CardSchedule,@InvoiceTransID,@TotalDue,@DueBy,@Notes,@Debtor,@Status,@CustomerRef,@CardTransRef,@Last4Digits,@CardType,@Expires,@ModifiedDateTime,@LastSyncDateTime,0)"), LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = System.Data.CommandType.Text

        Try
            For Each syncCardScheduleModel As syncCardScheduleModel In syncCardScheduleModels
                Dim Exists As Boolean = False
                ' On a newly created database, every model is taken as new and the existence query
                ' is skipped.
                If LocalDatabase.IsNewDatabase Then
                    Exists = False
                Else
                    cmdGet.Parameters.Clear()
                    ' Keys are bound as Guid.ToString text, the same form used when rows are
                    ' inserted. The text comparison only matches when both sides use this form.
                    cmdGet.Parameters.AddWithValue("@CardSchedule", syncCardScheduleModel.CardSchedule.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await cmdGet.ExecuteReaderAsync
                            ' Any returned row marks the key as present. The reader is fully
                            ' drained before it is disposed.
                            While sdr.Read
                                Exists = True
                            End While
                        End Using
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdGet)
                        ' A failed existence check stops the whole batch. The Finally block
                        ' further down still disposes all three commands.
                        Return response
                    End Try

                End If
                If Exists Then
                    cmdUpdate.Parameters.Clear()
                    Try
                        cmdUpdate.Parameters.AddWithValue("@CardSchedule", syncCardScheduleModel.CardSchedule.ToString)
                        cmdUpdate.Parameters.AddWithValue("@InvoiceTransID", syncCardScheduleModel.InvoiceTransID.ToString)
                        cmdUpdate.Parameters.AddWithValue("@TotalDue", syncCardScheduleModel.TotalDue)
                        ' Dates are stored as text with minute precision, so the seconds are
                        ' dropped. For example, a value at 14:37:52 is stored as 14:37.
                        cmdUpdate.Parameters.AddWithValue("@DueBy", String.Format("{0:yyyy-MM-dd HH:mm}", syncCardScheduleModel.DueBy))
                        cmdUpdate.Parameters.AddWithValue("@Notes", syncCardScheduleModel.Notes)
                        cmdUpdate.Parameters.AddWithValue("@Debtor", syncCardScheduleModel.Debtor.ToString)
                        cmdUpdate.Parameters.AddWithValue("@Status", syncCardScheduleModel.Status)
                        cmdUpdate.Parameters.AddWithValue("@CustomerRef", syncCardScheduleModel.CustomerRef)
                        cmdUpdate.Parameters.AddWithValue("@CardTransRef", syncCardScheduleModel.CardTransRef)
                        cmdUpdate.Parameters.AddWithValue("@Last4Digits", syncCardScheduleModel.Last4Digits)
                        cmdUpdate.Parameters.AddWithValue("@CardType", syncCardScheduleModel.CardType)
                        cmdUpdate.Parameters.AddWithValue("@Expires", syncCardScheduleModel.Expires)
                        ' A record that matches the server is stamped with the current sync time
                        ' and has its pending modification time cleared. A local change is stamped
                        ' as modified now and keeps the model's own last sync time.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCardScheduleModel.LastSyncDateTime))
                        End If
                        Dim rc = Await cmdUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        ' An update failure returns at once. Rows already written for earlier
                        ' models in the list are not undone here.
                        Return response
                    End Try
                Else
                    cmdInsert.Parameters.Clear()
                    Try
                        cmdInsert.Parameters.AddWithValue("@CardSchedule", syncCardScheduleModel.CardSchedule.ToString)
                        cmdInsert.Parameters.AddWithValue("@InvoiceTransID", syncCardScheduleModel.InvoiceTransID.ToString)
                        cmdInsert.Parameters.AddWithValue("@TotalDue", syncCardScheduleModel.TotalDue)
                        cmdInsert.Parameters.AddWithValue("@DueBy", String.Format("{0:yyyy-MM-dd HH:mm}", syncCardScheduleModel.DueBy))
                        cmdInsert.Parameters.AddWithValue("@Notes", syncCardScheduleModel.Notes)
                        cmdInsert.Parameters.AddWithValue("@Debtor", syncCardScheduleModel.Debtor.ToString)
                        cmdInsert.Parameters.AddWithValue("@Status", syncCardScheduleModel.Status)
                        cmdInsert.Parameters.AddWithValue("@CustomerRef", syncCardScheduleModel.CustomerRef)
                        cmdInsert.Parameters.AddWithValue("@CardTransRef", syncCardScheduleModel.CardTransRef)
                        cmdInsert.Parameters.AddWithValue("@Last4Digits", syncCardScheduleModel.Last4Digits)
                        cmdInsert.Parameters.AddWithValue("@CardType", syncCardScheduleModel.CardType)
                        cmdInsert.Parameters.AddWithValue("@Expires", syncCardScheduleModel.Expires)
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCardScheduleModel.LastSyncDateTime))
                        End If
                        Dim rc = Await cmdInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop instead of returning. The Finally
                        ' block disposes the commands, and the failed response is returned at the
                        ' end.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            ' Catches failures that happen outside the per-command handlers, and records the
            ' connection string in place of a command dump.
            response.Success = False
            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            response.ErrorContext.AdditionalInformation = String.Concat("Connection String : ", LocalDatabase.LocalDatabaseConnection.ConnectionString)
        Finally
            cmdGet.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        Return response
    End Function

    ''' <summary>
    ''' With RecordInSync set, the row is physically removed. Otherwise it is only flagged with
    ''' RecordDeleted = 1, which hides it from every lookup while the row stays in the table. A key
    ''' that matches no row is not treated as an error, because the affected-row count is not
    ''' checked.
    ''' </summary>
    Public Async Function DeleteCardScheduleToSyncAsync(RecordInSync As Boolean, CardSchedule As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then Return LocalTable.ToServerReplyContext
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Dim response As New ServerReplyContext
        If RecordInSync Then
            Using cmdDelete As New SqliteCommand(String.Concat("Delete from ", strTableName, " where [CardSchedule] = @CardSchedule"), LocalDatabase.LocalDatabaseConnection)
                cmdDelete.CommandType = System.Data.CommandType.Text
                Try
                    ' The key is bound as text in the same Guid.ToString form used by the upserts.
                    cmdDelete.Parameters.AddWithValue("@CardSchedule", CardSchedule.ToString)
                    Dim rc = Await cmdDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        Else
            Using cmdUpdate As New SqliteCommand(String.Concat("Update ", strTableName, " Set RecordDeleted = 1 where [CardSchedule] = @CardSchedule"), LocalDatabase.LocalDatabaseConnection)
                cmdUpdate.CommandType = System.Data.CommandType.Text
                Try
                    cmdUpdate.Parameters.AddWithValue("@CardSchedule", CardSchedule.ToString)
                    Dim rc = Await cmdUpdate.ExecuteNonQueryAsync()
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                End Try
            End Using
        End If
        Return response
    End Function


    ''' <summary>
    ''' Batch version of the single delete, with the same split between physical removal and
    ''' flagging. Here the keys are written into the statement text rather than bound as parameters.
    ''' </summary>
    Public Async Function DeleteCardScheduleListToSyncAsync(RecordInSync As Boolean, syncCardScheduleGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then Return LocalTable.ToServerReplyContext
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Dim strGuidList As String = ""
        ' Builds a comma-separated list of quoted keys. For two Guids a and b it produces 'a','b',
        ' which is placed inside the In (...) clause.
        For Each ID As Guid In syncCardScheduleGuids
            If strGuidList <> "" Then strGuidList += ","
            strGuidList = String.Concat(strGuidList, "'", ID.ToString, "'")
        Next

        Dim response As New ServerReplyContext
        If RecordInSync Then
            ' Disposed in Finally instead of a Using block, so the command is released on both
            ' success and failure.
            Dim cmdDelete As New SqliteCommand(String.Concat("Delete from ", strTableName, " where [CardSchedule] In (", strGuidList, ")"), LocalDatabase.LocalDatabaseConnection)
            cmdDelete.CommandType = System.Data.CommandType.Text
            Try
                Dim rc = Await cmdDelete.ExecuteNonQueryAsync()
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
            Finally
                cmdDelete.Dispose()
            End Try

        Else
            ' Flags every listed key as deleted in one statement. Rows already flagged are simply
            ' set to 1 again.
            Dim cmdUpdate As New SqliteCommand(String.Concat("Update ", strTableName, " Set RecordDeleted = 1 where [CardSchedule] In (", strGuidList, ")"), LocalDatabase.LocalDatabaseConnection)
            cmdUpdate.CommandType = System.Data.CommandType.Text
            Try
                Dim rc = Await cmdUpdate.ExecuteNonQueryAsync()
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
            Finally
                cmdUpdate.Dispose()
            End Try
        End If
        Return response
    End Function


    ''' <summary>
    ''' Lists the non-deleted rows as lookup models. An optional SQL condition supplied by the
    ''' caller can narrow the result.
    ''' </summary>
    Public Async Function CardScheduleLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCardScheduleModel))
        Dim response As New ServerLKModelListReplyContext(Of LKCardScheduleModel)
        ' Unlike the other lookups, this one builds the table name before checking the validation
        ' result. The failure case is handled in the Else branch at the end.
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        If LocalTable.Success Then
            Dim strSQL As String = ""
            ' A sort order configured on the base proxy takes priority. Otherwise rows are ordered
            ' by InvoiceTransID, which is qualified with the table name.
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then strOrderBy = String.Concat("order by ", strTableName, ".InvoiceTransID")
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL += String.Concat(" where ", strTableName, ".RecordDeleted = 0 ", strOrderBy)
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot get
                ' around the deleted filter. For example, Status='A' or Status='B' becomes where
                ' (Status='A' or Status='B') and tblCardSchedule.RecordDeleted = 0 order by
                ' tblCardSchedule.InvoiceTransID.
                strSQL = String.Concat(strSQL, " where (", Predicate, ") and ", strTableName, ".RecordDeleted = 0 ", strOrderBy)
            End If
            Using cmdSelect As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = System.Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped through ReadLookup. A row that fails to parse
                            ' ends the read, and the rows already added stay in ModelList
                            ' alongside the error.
                            response.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                End Try
            End Using
        Else
            response.Success = False
            response.ErrorContext = LocalTable.ErrorContext
        End If
        Return response
    End Function


    ''' <summary>
    ''' Returns at most one model, because CardSchedule is the primary key. When no row matches,
    ''' Model keeps its default value and Success is not changed.
    ''' </summary>
    Public Async Function CardScheduleLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCardScheduleModel))
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then
            Dim errorResponse As New ServerLKModelReplyContext(Of LKCardScheduleModel)
            errorResponse.Success = False
            errorResponse.ErrorContext = LocalTable.ErrorContext
            Return errorResponse
        End If
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Dim response As New ServerLKModelReplyContext(Of LKCardScheduleModel)
        ' The ID is written into the text in Guid.ToString form, matching how keys are stored. The
        ' RecordDeleted column is qualified with the table name, so the same text works for the
        ' master table.
        Using cmdSelect As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where CardSchedule = '{0}' and " & strTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmdSelect.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                    While sdr.Read
                        ' Assigning inside the loop keeps the last row read. The primary key means
                        ' there is at most one.
                        response.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
            End Try
        End Using
        Return response
    End Function

    Public Async Function CardScheduleLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleModel))
        Dim response As New ServerModelListReplyContext(Of LKCardScheduleModel)
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then
            response.Success = False
            response.ErrorContext = LocalTable.ErrorContext
            Return response
        End If
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Dim strSQL As String = ""
        Dim strOrderBy As String = Me.GetLookupListSortOrder
        ' Unlike CardScheduleLookupAsync, the default order column is left unqualified here. That
        ' works because the query reads from a single table.
        If strOrderBy = "" Then strOrderBy = "order by InvoiceTransID"
        strSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format below. A Guid formats to its default
        ' hyphenated form, which is the same form the upserts store.
        strSQL += " where InvoiceTransID = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy

        Using cmdSelect As New SqliteCommand(String.Format(strSQL, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
            Try
                cmdSelect.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                    While sdr.Read
                        response.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
            End Try
        End Using
        Return response
    End Function

    Public Async Function CardScheduleLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleModel))
        Dim response As New ServerModelListReplyContext(Of LKCardScheduleModel)
        Dim LocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTable.Success = False Then
            response.Success = False
            response.ErrorContext = LocalTable.ErrorContext
            Return response
        End If
        Dim strTableName As String = "tblCardSchedule"
        If UseMasterDatabase Then
            strTableName = String.Concat(strTableName, "Master")
        End If
        Dim strSQL As String = ""
        Dim strOrderBy As String = Me.GetLookupListSortOrder
        ' Results for one debtor are ordered by invoice unless a sort order has been configured on
        ' the base proxy.
        If strOrderBy = "" Then strOrderBy = "order by InvoiceTransID"
        strSQL = LookupSQL(UseMasterDatabase)
        ' Relies on the Debtor index created in ValidateLocalTable. Rows flagged as deleted are
        ' excluded, as in every lookup.
        strSQL += " where Debtor = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy

        Using cmdSelect As New SqliteCommand(String.Format(strSQL, Debtor), LocalDatabase.LocalDatabaseConnection)
            Try
                cmdSelect.CommandType = System.Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                    While sdr.Read
                        response.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                response.Success = False
                response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
            End Try
        End Using
        Return response
    End Function

    Public Async Function ProcessCardSchedulesAsync(DueDate As Date, CustomerModel As CustomerModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' The en-GB culture fixes the separators and the AM/PM designator regardless of the
        ' thread's current culture. The hh:mm:ss tt pattern sends the time in 12-hour form with
        ' that designator. The customer model is posted as the request body.
        Dim Params As String = String.Format(New CultureInfo("en-GB"), "DataMgrInstance={0}&DueDate={1:yyyy-MM-dd hh:mm:ss tt}", ProxyHelper.DataMgrInstance, DueDate)
        Return Await PostModelAsync(Of CustomerModel)("CardSchedule/ProcessCardSchedulesAsync", Params, CustomerModel, UseMaster)
    End Function

    Public Async Function ProcessRefundAsync(Debtor As Guid, InvoiceTransID As Guid, CardTransRef As String, RefundAmount As Decimal, Narrative As String, ParentCardTransaction As Guid, CustomerModel As CustomerModel, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        ' Free-text values are URL-escaped, and Nothing is replaced by an empty string first,
        ' because Uri.EscapeDataString rejects null. Guids are sent in their hyphenated hex form.
        Dim Params As String = String.Format("DataMgrInstance={0}&Debtor={1}&InvoiceTransID={2}&CardTransRef={3}&RefundAmount={4}&Narrative={5}&ParentCardTransaction={6}",
                                             ProxyHelper.DataMgrInstance,
                                             Debtor.ToString,
                                             InvoiceTransID.ToString,
                                             Uri.EscapeDataString(If(CardTransRef, "")),
                                             RefundAmount,
                                             Uri.EscapeDataString(If(Narrative, "")),
                                             ParentCardTransaction.ToString)
        ' Posts the customer model and reads a card transaction model back from the same call.
        Return Await PostAndGetModelAsync(Of CustomerModel, CardTransactionModel)("CardSchedule/ProcessRefundAsync", Params, CustomerModel, UseMaster)
    End Function

    Public Async Function ValidateTransactionAsync(CardTransRef As String, CustomerModel As CustomerModel, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        ' The card reference is escaped in the same way as in ProcessRefundAsync, so a missing
        ' reference is sent as an empty value.
        Dim Params As String = String.Format("DataMgrInstance={0}&CardTransRef={1}&DataMgrInstance={2}", ProxyHelper.DataMgrInstance, Uri.EscapeDataString(If(CardTransRef, "")), ProxyHelper.DataMgrInstance)
        Return Await PostAndGetModelAsync(Of CustomerModel, CardTransactionModel)("CardSchedule/ValidateTransactionAsync", Params, CustomerModel, UseMaster)
    End Function

    Public Async Function ProcessCardTransactionNotificationsAsync(CustomerModel As CustomerModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Sends only the data manager instance in the query string. Everything else the route
        ' needs travels in the posted customer model.
        Dim Params As String = String.Format("DataMgrInstance={0}", ProxyHelper.DataMgrInstance)
        Return Await PostModelAsync(Of CustomerModel)("CardSchedule/ProcessCardTransactionNotificationsAsync", Params, CustomerModel, UseMaster)
    End Function

End Class
