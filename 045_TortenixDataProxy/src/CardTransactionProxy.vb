Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Threading.Tasks
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports System.Reflection
Imports System.Text

''' <summary>
''' Server traffic goes through GetListAsync, GetAsync, UpdateAsync, UpdateListAsync and
''' GetToSyncAsync on the base class; this class supplies the route names, query strings and the
''' local SQLite side.
''' </summary>
Public Class CardTransactionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no API key; callers that need one use the overload below or assign APIKey afterwards.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key on the APIKey property, which is not declared in this class.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already current or already listed as validated, and
    ''' False when it has just been created or rebuilt and is therefore empty. Success is False if
    ''' any step of the check or rebuild fails, and that step's ErrorContext is copied onto the
    ''' reply.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim SRC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'do not validate already validated tables
        Dim TableName = "tblCardTransaction"
        ' The master copy is a separate table with its own version row and its own cache entry, so
        ' each of the two tables is validated independently.
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        ' The cache is keyed by the full table name. Every failure path returns before the name is
        ' added, so a failed validation is retried on the next call.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' Bump this whenever the CREATE TABLE below changes. Any stored version that differs,
            ' higher or lower, forces a drop and rebuild that discards all local rows.
            Dim LatestTableVersion As Integer = 3
            ' The code treats -1 as meaning there is no tblSyncTables row yet, and uses it later
            ' to choose an insert over an update of the version row.
            Dim SRCVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If SRCVersionNo.Success = False Then
                SRC = SRCVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return SRC
            End If
            Dim SRCTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If SRCTableExists.Success = False Then
                Return SRCTableExists
            End If

            ' Example: a stored version of 2 with the table present leads to a drop, a recreate
            ' and an update of the version row to 3. A stored -1 with no table leads to a create
            ' and an insert of the version row. A missing table with a stored version of 3 is
            ' still rebuilt.
            If SRCVersionNo.ReplyObject <> LatestTableVersion OrElse SRCTableExists.ReplyObject = False Then
                Dim SRCER As ServerReplyContext
                If SRCTableExists.ReplyObject Then
                    ' Dropping discards every synced and locally edited row; rows come back only
                    ' through later sync writes.
                    SRCER = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If SRCER.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRCER.ErrorContext
                        Return SRC
                    End If
                End If

                'create table
                Dim SB As New System.Text.StringBuilder
                ' SQLite treats these bracketed type names as declared types and applies type
                ' affinity to them. Guids are kept as text, and dates are kept as the formatted
                ' strings the sync methods write. Column names must match those read by ReadLookup
                ' and the parameters named in the sync INSERT and UPDATE.
                SB.AppendLine("CREATE TABLE " & TableName & "(")
                SB.AppendLine("  [CardTransaction] [text]  Not NULL Primary Key, ")
                SB.AppendLine("  [Debtor] [text]  Not NULL, ")
                SB.AppendLine("  [TransDate] [datetime]  Not NULL, ")
                SB.AppendLine("  [TransValue] [money]  Not NULL, ")
                SB.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
                SB.AppendLine("  [CardTransRef] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [AuthorisationCode] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [SecurityKey] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [CustomerRef] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [Last4Digits] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [CardType] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [Expires] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [Status] [nchar]  Not NULL, ")
                SB.AppendLine("  [StatusDetail] [nvarchar]  Not NULL, ")
                SB.AppendLine("  [TransType] [int]  Not NULL, ")
                SB.AppendLine("  [TransNo] [int]  Not NULL, ")
                ' This is the only nullable business column, so both ReadLookup and the sync
                ' writes pass it through ProxyHelper's nullable helpers.
                SB.AppendLine("  [ParentCardTransaction] [text]  NULL, ")
                SB.AppendLine("  [RefundedValue] [money]  Not NULL, ")
                ' Soft-delete flag: the sync insert sets it to 0, the delete methods set it to 1
                ' when RecordInSync is False, and every lookup filters on RecordDeleted = 0.
                ' ReadLookup does not map this column or the two timestamps below.
                SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The sync writes stamp ModifiedDateTime for local edits and clear it for in-sync
                ' rows; LastSyncDateTime is set to the current time only on in-sync writes.
                SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                SRCER = LocalDatabase.ExecuteLocalSQL(SB.ToString)
                If SRCER.Success = False Then
                    SRC.Success = False
                    SRC.ErrorContext = SRCER.ErrorContext
                    Return SRC
                End If

                'create indexes
                SB = New StringBuilder
                ' These three indexes cover the columns the lookup-by methods filter on:
                ' ParentCardTransaction, InvoiceTransID and Debtor.
                SB.AppendLine("CREATE INDEX " & TableName & "_ParentCardTransaction On " & TableName & " (ParentCardTransaction)")
                SRCER = LocalDatabase.ExecuteLocalSQL(SB.ToString)
                If SRCER.Success = False Then
                    SRC.Success = False
                    SRC.ErrorContext = SRCER.ErrorContext
                    Return SRC
                End If
                SB = New StringBuilder
                SB.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
                SRCER = LocalDatabase.ExecuteLocalSQL(SB.ToString)
                If SRCER.Success = False Then
                    SRC.Success = False
                    SRC.ErrorContext = SRCER.ErrorContext
                    Return SRC
                End If
                SB = New StringBuilder
                SB.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
                SRCER = LocalDatabase.ExecuteLocalSQL(SB.ToString)
                If SRCER.Success = False Then
                    SRC.Success = False
                    SRC.ErrorContext = SRCER.ErrorContext
                    Return SRC
                End If

                ' The version row is written last. If any create step fails, the old version stays
                ' recorded and the next call rebuilds the table again.
                If SRCVersionNo.ReplyObject = -1 Then
                    SRCER = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & LatestTableVersion & ")")
                    If SRCER.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRCER.ErrorContext
                        Return SRC
                    End If
                Else
                    SRCER = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LatestTableVersion & " where TableName = '" & TableName & "'")
                    If SRCER.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRCER.ErrorContext
                        Return SRC
                    End If
                End If

                ' False tells callers that the table was built during this call and holds no rows
                ' yet.
                SRC.ReplyObject = False
            End If
            ' Reached both when the table was already current and after a successful rebuild.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return SRC
    End Function

    ''' <summary>
    ''' Maps the row the reader is positioned on into a lookup model, reading by column name so the
    ''' column order of SELECT * does not matter. Guid columns are stored as text and parsed back. A
    ''' value that cannot be converted throws, and each lookup method catches that and reports it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCardTransactionModel
        Dim Model As New LKCardTransactionModel

        Model.CardTransaction = Guid.Parse(sdr("CardTransaction"))
        Model.Debtor = Guid.Parse(sdr("Debtor"))
        Model.TransDate = CDate(sdr("TransDate"))
        Model.TransValue = CDec(sdr("TransValue"))
        Model.InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))
        Model.CardTransRef = CStr(sdr("CardTransRef"))
        Model.AuthorisationCode = CStr(sdr("AuthorisationCode"))
        Model.SecurityKey = CStr(sdr("SecurityKey"))
        Model.CustomerRef = CStr(sdr("CustomerRef"))
        Model.Last4Digits = CStr(sdr("Last4Digits"))
        Model.CardType = CStr(sdr("CardType"))
        Model.Expires = CStr(sdr("Expires"))
        Model.Status = CStr(sdr("Status"))
        Model.StatusDetail = CStr(sdr("StatusDetail"))
        Model.TransType = CInt(sdr("TransType"))
        Model.TransNo = CInt(sdr("TransNo"))
        ' ParentCardTransaction may be NULL, so instead of Guid.Parse it goes through
        ' ReadSQLiteNullable with the type name "Guid".
        Model.ParentCardTransaction = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ParentCardTransaction"), "Guid")
        Model.RefundedValue = CDec(sdr("RefundedValue"))

        Return Model
    End Function

    ''' <summary>
    ''' Returns the bare SELECT with no WHERE clause, so callers can append their own filter,
    ''' RecordDeleted test and ORDER BY. With the master flag set it yields "Select * from
    ''' tblCardTransactionMaster".
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Builds the query string for the server list route. For example, False, 0 and 50 give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50". ConfigureAwait(False) here and in the other
    ''' server calls lets the continuation run off the caller's context.
    ''' </summary>
    Public Async Function GetCardTransactionListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await MyBase.GetListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Passes only the bare "CardTransaction" route and the id in hyphenated Guid form, leaving
    ''' request building to the base GetAsync.
    ''' </summary>
    Public Async Function GetCardTransactionAsync(CardTransaction As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        Dim Params As String = String.Format("CardTransaction={0}", CardTransaction)
        Return Await MyBase.GetAsync(Of CardTransactionModel)("CardTransaction", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This and the next two by-key calls mirror the local lookup-by methods, but they query the
    ''' server instead of the SQLite table.
    ''' </summary>
    Public Async Function GetCardTransactionByParentCardTransactionAsync(ParentCardTransaction As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim Params As String = String.Format("ParentCardTransaction={0}", ParentCardTransaction)
        Return Await MyBase.GetListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionByParentCardTransactionAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardTransactionByInvoiceTransIDAsync(InvoiceTransID As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim Params As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await MyBase.GetListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionByInvoiceTransIDAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardTransactionByDebtorAsync(Debtor As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim Params As String = String.Format("Debtor={0}", Debtor)
        Return Await MyBase.GetListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionByDebtorAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
    ''' change tracking intact for a retry.
    ''' </summary>
    Public Async Function UpdateCardTransactionAsync(CardTransactionModel As CardTransactionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext = Await MyBase.UpdateAsync("CardTransaction", CardTransactionModel, UseMaster).ConfigureAwait(False)
        If SRC.Success Then
            CardTransactionModel.AcceptAllChanges()
        End If
        Return SRC
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent. An empty input returns a new
    ''' ServerReplyContext without calling the server, while a non-empty list whose items are all
    ''' unchanged still calls UpdateListAsync with an empty SendList. A Nothing list throws at
    ''' Count.
    ''' </summary>
    Public Async Function UpdateCardTransactionListAsync(CardTransactionModels As List(Of CardTransactionModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If CardTransactionModels.Count > 0 Then
            Dim SendList As List(Of CardTransactionModel) = (From m As CardTransactionModel In CardTransactionModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim SRC As ServerReplyContext = Await MyBase.UpdateListAsync("CardTransaction", SendList, UseMaster).ConfigureAwait(False)
            If SRC.Success Then
                ' Only the models that were actually sent are marked as accepted; unchanged ones
                ' are left as they are.
                For Each Model In SendList
                    Model.AcceptAllChanges()
                Next
            End If
            Return SRC
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' ValidateLocalTable runs first, and its ReplyObject, which is False when the table was just
    ''' created, is handed to GetToSyncAsync together with the last sync time and the paging window.
    ''' </summary>
    Public Async Function GetCardTransactionToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCardTransactionModel))
        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If SRCValidateLocal.Success Then
            Return Await MyBase.GetToSyncAsync(Of syncCardTransactionModel)("CardTransaction", SRCValidateLocal.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim SRC As New ServerLKModelListReplyContext(Of syncCardTransactionModel)
            SRC.SetError(SRCValidateLocal.ErrorContext, "")
            Return SRC
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that both entry points share the same upsert
    ''' loop.
    ''' </summary>
    Public Async Function UpdateCardTransactionToSyncAsync(RecordInSync As Boolean, syncCardTransactionModel As Models.syncCardTransactionModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await Me.UpdateCardTransactionListToSyncAsync(RecordInSync, New List(Of Models.syncCardTransactionModel) From {syncCardTransactionModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. A parameterised SELECT decides whether the row
    ''' exists, then the reused UPDATE or INSERT command runs with fresh parameters. RecordInSync
    ''' True marks rows as matching the server, with ModifiedDateTime NULL and LastSyncDateTime set
    ''' to now. False marks them as local edits, with ModifiedDateTime set to now and
    ''' LastSyncDateTime taken from the model.
    ''' </summary>
    Public Async Function UpdateCardTransactionListToSyncAsync(RecordInSync As Boolean, syncCardTransactionModels As List(Of Models.syncCardTransactionModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If SRCValidateLocal.Success Then
            Dim TableName = "tblCardTransaction"
            If UseMasterDatabase = True Then
                TableName &= "Master"
            End If
            Dim SQLSelect As String = "Select [CardTransaction] from " & TableName & " where CardTransaction = @CardTransaction"
            Dim SQLUpdate As String = "Update " & TableName & " Set [CardTransaction] = @CardTransaction,[Debtor] = @Debtor,[TransDate] = @TransDate,[TransValue] = @TransValue,[InvoiceTransID] = @InvoiceTransID,[CardTransRef] = @CardTransRef,[AuthorisationCode] = @AuthorisationCode,[SecurityKey] = @SecurityKey,[CustomerRef] = @CustomerRef,[Last4Digits] = @Last4Digits,[CardType] = @CardType,[Expires] = @Expires,[Status] = @Status,[StatusDetail] = @StatusDetail,[TransType] = @TransType,[TransNo] = @TransNo,[ParentCardTransaction] = @ParentCardTransaction,[RefundedValue] = @RefundedValue,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CardTransaction]= @CardTransaction"
            Dim SQLInsert As String = "Insert into " & TableName & "([CardTransaction],[Debtor],[TransDate],[TransValue],[InvoiceTransID],[CardTransRef],[AuthorisationCode],[SecurityKey],[CustomerRef],[Last4Digits],[CardType],[Expires],[Status],[StatusDetail],[TransType],[TransNo],[ParentCardTransaction],[RefundedValue],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CardTransaction,@Debtor,@TransDate,@TransValue,@InvoiceTransID,@CardTransRef,@AuthorisationCode,@SecurityKey,@CustomerRef,@Last4Digits,@CardType,@Expires,@Status,@StatusDetail,@TransType,@TransNo,@ParentCardTransaction,@RefundedValue,@ModifiedDateTime,@LastSyncDateTime,0)"
            ' The three commands are built once and reused for every model, which is why each use
            ' starts by clearing the parameters.
            Dim SqlCmdSelect As New SqliteCommand(SQLSelect, LocalDatabase.LocalDatabaseConnection)
            SqlCmdSelect.CommandType = CommandType.Text
            Dim SqlCmdUpdate As New SqliteCommand(SQLUpdate, LocalDatabase.LocalDatabaseConnection)
            SqlCmdUpdate.CommandType = CommandType.Text
            Dim SqlCmdInsert As New SqliteCommand(SQLInsert, LocalDatabase.LocalDatabaseConnection)
            SqlCmdInsert.CommandType = CommandType.Text

            SRC = New ServerReplyContext

            ' The loop is not wrapped in a transaction here. An exception stops it, rows already
            ' written stay written, and the error is returned in SRC rather than thrown.
            Try
                For Each Model In syncCardTransactionModels
                    Dim Exists As Boolean = False

                    ' When the database is flagged as new, the existence check is skipped and
                    ' every model goes down the insert path.
                    If LocalDatabase.IsNewDatabase = False Then
                        SqlCmdSelect.Parameters.Clear()
                        SqlCmdSelect.Parameters.AddWithValue("@CardTransaction", Model.CardTransaction.ToString)
                        Using sdr = Await SqlCmdSelect.ExecuteReaderAsync
                            ' CardTransaction is the primary key, so at most one row comes back
                            ' and any row sets Exists.
                            Do While sdr.Read = True
                                Exists = True
                            Loop

                        End Using
                    End If
                    ' The UPDATE leaves RecordDeleted untouched, so a soft-deleted row stays
                    ' hidden from lookups even after fresh data is written over it.
                    If Exists Then
                        SqlCmdUpdate.Parameters.Clear()
                        ' Guids are written with ToString, which gives the hyphenated text that
                        ' ReadLookup parses and that the lookup-by methods compare against.
                        SqlCmdUpdate.Parameters.AddWithValue("@CardTransaction", Model.CardTransaction.ToString)
                        SqlCmdUpdate.Parameters.AddWithValue("@Debtor", Model.Debtor.ToString)
                        ' Dates are stored as "yyyy-MM-dd HH:mm" strings, so seconds are dropped.
                        ' For example, 14:05:59 is stored as 14:05.
                        SqlCmdUpdate.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", Model.TransDate))
                        SqlCmdUpdate.Parameters.AddWithValue("@TransValue", Model.TransValue)
                        SqlCmdUpdate.Parameters.AddWithValue("@InvoiceTransID", Model.InvoiceTransID.ToString)
                        SqlCmdUpdate.Parameters.AddWithValue("@CardTransRef", Model.CardTransRef)
                        SqlCmdUpdate.Parameters.AddWithValue("@AuthorisationCode", Model.AuthorisationCode)
                        SqlCmdUpdate.Parameters.AddWithValue("@SecurityKey", Model.SecurityKey)
                        SqlCmdUpdate.Parameters.AddWithValue("@CustomerRef", Model.CustomerRef)
                        SqlCmdUpdate.Parameters.AddWithValue("@Last4Digits", Model.Last4Digits)
                        SqlCmdUpdate.Parameters.AddWithValue("@CardType", Model.CardType)
                        SqlCmdUpdate.Parameters.AddWithValue("@Expires", Model.Expires)
                        SqlCmdUpdate.Parameters.AddWithValue("@Status", Model.Status)
                        SqlCmdUpdate.Parameters.AddWithValue("@StatusDetail", Model.StatusDetail)
                        SqlCmdUpdate.Parameters.AddWithValue("@TransType", Model.TransType)
                        SqlCmdUpdate.Parameters.AddWithValue("@TransNo", Model.TransNo)
                        SqlCmdUpdate.Parameters.AddWithValue("@ParentCardTransaction", ProxyHelper.SetSQLiteNullable(Model.ParentCardTransaction, "Guid"))
                        SqlCmdUpdate.Parameters.AddWithValue("@RefundedValue", Model.RefundedValue)
                        If RecordInSync Then
                            ' In-sync rows get a NULL ModifiedDateTime and the current local time,
                            ' in the same minute format, as LastSyncDateTime.
                            SqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            SqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            SqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            ' Here LastSyncDateTime is passed as the model's raw value, not as the
                            ' formatted string used for the other dates.
                            SqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", Model.LastSyncDateTime)
                        End If
                        Await SqlCmdUpdate.ExecuteNonQueryAsync
                    Else
                        ' The insert binds the same parameters as the update. RecordDeleted is
                        ' fixed at 0 in the SQL text, so a newly inserted row is visible to
                        ' lookups straight away.
                        SqlCmdInsert.Parameters.Clear()
                        SqlCmdInsert.Parameters.AddWithValue("@CardTransaction", Model.CardTransaction.ToString)
                        SqlCmdInsert.Parameters.AddWithValue("@Debtor", Model.Debtor.ToString)
                        SqlCmdInsert.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", Model.TransDate))
                        SqlCmdInsert.Parameters.AddWithValue("@TransValue", Model.TransValue)
                        SqlCmdInsert.Parameters.AddWithValue("@InvoiceTransID", Model.InvoiceTransID.ToString)
                        SqlCmdInsert.Parameters.AddWithValue("@CardTransRef", Model.CardTransRef)
                        SqlCmdInsert.Parameters.AddWithValue("@AuthorisationCode", Model.AuthorisationCode)
                        SqlCmdInsert.Parameters.AddWithValue("@SecurityKey", Model.SecurityKey)
                        SqlCmdInsert.Parameters.AddWithValue("@CustomerRef", Model.CustomerRef)
                        SqlCmdInsert.Parameters.AddWithValue("@Last4Digits", Model.Last4Digits)
                        SqlCmdInsert.Parameters.AddWithValue("@CardType", Model.CardType)
                        SqlCmdInsert.Parameters.AddWithValue("@Expires", Model.Expires)
                        SqlCmdInsert.Parameters.AddWithValue("@Status", Model.Status)
                        SqlCmdInsert.Parameters.AddWithValue("@StatusDetail", Model.StatusDetail)
                        SqlCmdInsert.Parameters.AddWithValue("@TransType", Model.TransType)
                        SqlCmdInsert.Parameters.AddWithValue("@TransNo", Model.TransNo)
                        SqlCmdInsert.Parameters.AddWithValue("@ParentCardTransaction", ProxyHelper.SetSQLiteNullable(Model.ParentCardTransaction, "Guid"))
                        SqlCmdInsert.Parameters.AddWithValue("@RefundedValue", Model.RefundedValue)
                        If RecordInSync Then
                            SqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            SqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            SqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", Model.LastSyncDateTime)
                        End If
                        Await SqlCmdInsert.ExecuteNonQueryAsync
                    End If
                Next
            Catch ex As Exception
                SRC.Success = False
                ' The error records the current method's signature and the connection string to
                ' help with diagnosis.
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                SRC.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' The commands are disposed whether the loop finished or failed; the shared
                ' connection is not closed here.
                SqlCmdSelect.Dispose()
                SqlCmdUpdate.Dispose()
                SqlCmdInsert.Dispose()
            End Try
        Else
            ' A failed validation skips all writes and passes the validation error through.
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
        End If

        Return SRC
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which keeps
    ''' the row in the table but hides it from lookups. An id that matches no row changes nothing
    ''' and is still reported as a success.
    ''' </summary>
    Public Async Function DeleteCardTransactionToSyncAsync(RecordInSync As Boolean, CardTransaction As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If SRCValidateLocal.Success = False Then
            Return SRCValidateLocal.ToServerReplyContext
        End If
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Dim SRC As New ServerReplyContext
        If RecordInSync Then
            Dim SqlCmdDelete As New SqliteCommand("Delete from " & TableName & " where [CardTransaction] = @CardTransaction", LocalDatabase.LocalDatabaseConnection)
            Using SqlCmdDelete
                SqlCmdDelete.CommandType = CommandType.Text
                Try
                    SqlCmdDelete.Parameters.AddWithValue("@CardTransaction", CardTransaction.ToString)
                    Await SqlCmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    ' The failed command is described through ProxyHelper.DocumentSQLiteCommand
                    ' and attached to the error.
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmdDelete)
                End Try
            End Using
        Else
            Dim SqlCmdDelete As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CardTransaction] = @CardTransaction", LocalDatabase.LocalDatabaseConnection)
            Using SqlCmdDelete
                SqlCmdDelete.CommandType = CommandType.Text
                Try
                    SqlCmdDelete.Parameters.AddWithValue("@CardTransaction", CardTransaction.ToString)
                    Await SqlCmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmdDelete)
                End Try
            End Using
        End If

        Return SRC
    End Function

    ''' <summary>
    ''' Makes the same hard-or-soft choice as the single delete, but in one statement over all the
    ''' ids. The ids are joined into a quoted IN list, so ids A and B give IN ('A','B'). An empty
    ''' list gives IN (), which SQLite accepts and which matches no rows.
    ''' </summary>
    Public Async Function DeleteCardTransactionListToSyncAsync(RecordInSync As Boolean, syncCardTransactionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRC As New ServerReplyContext
        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If SRCValidateLocal.Success Then
            Dim TableName = "tblCardTransaction"
            If UseMasterDatabase = True Then
                TableName &= "Master"
            End If
            Dim Guids As String = ""
            For Each Guid In syncCardTransactionGuids
                If Not Guids = "" Then
                    Guids &= ","
                End If
                ' Each id is written in hyphenated text form, the same form the sync writes store
                ' for the key.
                Guids &= "'" & Guid.ToString & "'"
            Next

            SRC = New ServerReplyContext
            If RecordInSync Then
                Dim SqlCmdDelete As New SqliteCommand("Delete from " & TableName & " where [CardTransaction] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                Using SqlCmdDelete
                    SqlCmdDelete.CommandType = CommandType.Text
                    Try
                        Await SqlCmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmdDelete)
                    End Try
                End Using
            Else
                Dim SqlCmdDelete As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CardTransaction] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                Using SqlCmdDelete
                    SqlCmdDelete.CommandType = CommandType.Text
                    Try
                        Await SqlCmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmdDelete)
                    End Try
                End Using
            End If
        Else
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
        End If

        Return SRC
    End Function

    ''' <summary>
    ''' Predicate is SQL text placed inside parentheses and ANDed with the RecordDeleted test. For
    ''' example, Status='X' gives "... where (Status='X') and tblCardTransaction.RecordDeleted = 0
    ''' order by tblCardTransaction.Debtor". An empty predicate leaves only the RecordDeleted
    ''' filter.
    ''' </summary>
    Public Async Function CardTransactionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCardTransactionModel))
        Dim SRC As New ServerLKModelListReplyContext(Of LKCardTransactionModel)

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If SRCValidateLocal.Success Then
            Dim SQL As String = ""
            ' When GetLookupListSortOrder returns an empty string, the list falls back to ordering
            ' by Debtor, qualified with the table name.
            Dim OrderBy = Me.GetLookupListSortOrder

            If OrderBy = "" Then
                OrderBy = "order by " & TableName & ".Debtor"
            End If

            SQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Dim cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)

            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read = True
                            ' Rows go straight into ModelList. If ReadLookup throws on a row,
                            ' reading stops, and the rows added before it stay in the list
                            ' alongside the error.
                            SRC.ModelList.Add(CardTransactionProxy.ReadLookup(sdr))
                        Loop

                    End Using
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
        End If

        Return SRC
    End Function

    ''' <summary>
    ''' Returns the non-deleted row with this id. When there is none, Model is left unset and no
    ''' error is recorded, so "not found" is not a failure.
    ''' </summary>
    Public Async Function CardTransactionLookupItemAsync(ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCardTransactionModel))
        Dim SRC As New ServerLKModelReplyContext(Of LKCardTransactionModel)

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If SRCValidateLocal.Success Then
            Dim cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where CardTransaction = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        ' The primary key lets at most one row match; the loop keeps the last row
                        ' it reads.
                        Do While sdr.Read = True
                            SRC.Model = CardTransactionProxy.ReadLookup(sdr)
                        Loop

                    End Using
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
        End If

        Return SRC
    End Function

    ''' <summary>
    ''' Lists the non-deleted children of a parent transaction. Unlike CardTransactionLookupAsync,
    ''' it returns a ServerModelListReplyContext and takes no free-form predicate.
    ''' </summary>
    Public Async Function CardTransactionLookupByParentCardTransactionAsync(ParentCardTransaction As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardTransactionModel))
        Dim SRC As New ServerModelListReplyContext(Of LKCardTransactionModel)

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If SRCValidateLocal.Success = False Then
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
            Return SRC
        End If
        Dim SQL As String = ""
        Dim OrderBy = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            ' The fallback here is the unqualified "order by Debtor", which resolves because the
            ' query reads only one table.
            OrderBy = "order by Debtor"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        ' {0} stays a placeholder until String.Format on the next line fills in the Guid, giving
        ' "... where ParentCardTransaction = '<guid text>' and ...".
        SQL &= " where ParentCardTransaction = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
        Dim cmd As New SqliteCommand(String.Format(SQL, ParentCardTransaction), LocalDatabase.LocalDatabaseConnection)

        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read = True
                        SRC.ModelList.Add(CardTransactionProxy.ReadLookup(sdr))
                    Loop

                End Using
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return SRC
    End Function

    ''' <summary>
    ''' Filters on InvoiceTransID. String.Format renders the Guid in the same hyphenated form that
    ''' the sync writes store with ToString, so the text comparison matches.
    ''' </summary>
    Public Async Function CardTransactionLookupByInvoiceTransIDAsync(InvoiceTransID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardTransactionModel))
        Dim SRC As New ServerModelListReplyContext(Of LKCardTransactionModel)

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If SRCValidateLocal.Success = False Then
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
            Return SRC
        End If
        Dim SQL As String = ""
        Dim OrderBy = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by Debtor"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        ' The RecordDeleted filter is qualified with the table name, so it checks the plain or the
        ' Master table according to the flag.
        SQL &= " where InvoiceTransID = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
        Dim cmd As New SqliteCommand(String.Format(SQL, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)

        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read = True
                        SRC.ModelList.Add(CardTransactionProxy.ReadLookup(sdr))
                    Loop

                End Using
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return SRC
    End Function

    ''' <summary>
    ''' Filters on Debtor, comparing the hyphenated Guid text written by the sync methods. With the
    ''' default sort order the rows for a debtor come back in Debtor order, which leaves them in
    ''' whatever order SQLite returns them.
    ''' </summary>
    Public Async Function CardTransactionLookupByDebtorAsync(Debtor As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardTransactionModel))
        Dim SRC As New ServerModelListReplyContext(Of LKCardTransactionModel)

        Dim SRCValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblCardTransaction"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        If SRCValidateLocal.Success = False Then
            SRC.Success = False
            SRC.ErrorContext = SRCValidateLocal.ErrorContext
            Return SRC
        End If
        Dim SQL As String = ""
        Dim OrderBy = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by Debtor"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        SQL &= " where Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
        ' Any failure after this point, whether in executing the query or in ReadLookup, is caught
        ' below and reported with the command description rather than thrown.
        Dim cmd As New SqliteCommand(String.Format(SQL, Debtor), LocalDatabase.LocalDatabaseConnection)

        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read = True
                        SRC.ModelList.Add(CardTransactionProxy.ReadLookup(sdr))
                    Loop

                End Using
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return SRC
    End Function

End Class
