' Gives callers two routes to receipt records. Remote calls format query strings and pass them to
' the base proxy's generic Get, Update and sync helpers under the DLReceipt endpoints. A local
' SQLite copy lives in tblDLReceipt, or in tblDLReceiptMaster when the master flag is set. Each
' sync, delete and lookup method calls ValidateLocalTable first, directly or through the list
' variant; it builds or rebuilds the table at schema version 6 once per table name. Sync writers
' upsert rows, or remove them physically or by setting RecordDeleted, depending on RecordInSync.
' Lookups extend LookupSQL, keep only rows with RecordDeleted = 0 and map each row through
' ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Public Class DLReceiptProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' The parameterless constructor leaves the inherited APIKey unassigned.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key in the APIKey member inherited from TortenixBaseProxy, since this class
    ''' declares no field of its own.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Makes sure the local table exists at schema version 6 before any local SQL runs. ReplyObject
    ''' stays True when the table was already current or had already been validated on this
    ''' LocalDatabase. It becomes False when the table was created or rebuilt. Example: a stored
    ''' version of 5 with the table present drops it, recreates it with four indexes, updates
    ''' tblSyncTables to 6 and returns False. Any failed step returns at once with Success False and
    ''' the failing call's ErrorContext.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The Master suffix gives a second table with the same schema. Every local method repeats
        ' this naming rule, so a renamed table must change in each of them.
        Dim myTable = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTable &= "Master"
        End If
        ' Once a table name is in ValidatedObjectList, later calls skip every database check. The
        ' name is added only after all steps succeed, so a failed validation is retried on the
        ' next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(myTable) Then
            ' The version is also written as the literal 6 in the tblSyncTables insert and update
            ' below. A schema change must raise all three together, or each validation would
            ' rebuild the table again.
            Dim NewTableVersion = 6
            Dim OldVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(myTable)
            If Not OldVersionNo.Success Then
                ' A failed version lookup ends validation before the table is touched, and its
                ' error is carried over into a Boolean reply.
                ret = OldVersionNo.asServerObjectReplyContext(False)
                Return ret
            End If

            Dim LocalObjectExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(myTable)
            If Not LocalObjectExists.Success Then
                ' Returned as is: its type already matches, and on failure it carries the error
                ' from TableExists.
                Return LocalObjectExists
            End If
            ' Rebuilds when either the stored version differs or the table is missing. A version
            ' of 6 with no table still recreates it and takes the update branch for tblSyncTables,
            ' because the version is not -1.
            If OldVersionNo.ReplyObject <> NewTableVersion OrElse LocalObjectExists.ReplyObject = False Then
                If LocalObjectExists.ReplyObject = True Then
                    ' Dropping happens only when the table exists, so a first-time build does not
                    ' issue a DROP against a missing table. Dropping discards every locally cached
                    ' row.
                    Dim SQLIteResult = LocalDatabase.ExecuteLocalSQL("Drop table " & myTable)
                    If Not SQLIteResult.Success Then
                        ret.Success = False
                        ret.ErrorContext = SQLIteResult.ErrorContext
                        Return ret
                    End If
                End If
                Dim mySQLBuilder As New Text.StringBuilder
                ' SQLite accepts these declared type names as given. TransID, Debtor and
                ' InvoiceTransID are declared text and hold GUIDs as strings, matching the
                ' ToString calls in the sync writers and the Guid.Parse calls in ReadLookup.
                mySQLBuilder.AppendLine("CREATE TABLE " & myTable & "(")
                ' TransID is the key that the existence check, the update's WHERE clause, the
                ' deletes and the single-item lookup all match on.
                mySQLBuilder.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
                mySQLBuilder.AppendLine("  [TransNo] [int]  Not NULL, ")
                mySQLBuilder.AppendLine("  [TransDate] [datetime]  Not NULL, ")
                mySQLBuilder.AppendLine("  [TransValue] [money]  Not NULL, ")
                mySQLBuilder.AppendLine("  [ReceiptType] [tinyint]  Not NULL, ")
                mySQLBuilder.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
                mySQLBuilder.AppendLine("  [ChequeNo] [nvarchar]  Not NULL, ")
                mySQLBuilder.AppendLine("  [Debtor] [text]  Not NULL, ")
                mySQLBuilder.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
                ' CardTransaction and PaySlipDate are the only nullable data columns, and they are
                ' the two that ReadLookup reads with ReadSQLiteNullable.
                mySQLBuilder.AppendLine("  [CardTransaction] [text]  NULL, ")
                mySQLBuilder.AppendLine("  [PaySlipNo] [nvarchar]  Not NULL, ")
                mySQLBuilder.AppendLine("  [PaySlipDate] [datetime]  NULL, ")
                ' RecordDeleted is the soft-delete flag. Inserts always supply 0, the delete
                ' methods set 1, and every lookup filters on 0.
                mySQLBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime and LastSyncDateTime are sync bookkeeping. The sync writers set
                ' them according to RecordInSync, and ReadLookup does not read them.
                mySQLBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                mySQLBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL(mySQLBuilder.ToString)
                If Not SQLIteCreateResult.Success Then
                    ret.Success = False
                    ret.ErrorContext = SQLIteCreateResult.ErrorContext
                    Return ret
                End If

                mySQLBuilder = New Text.StringBuilder
                ' Builds one index for each column the LookupBy methods filter on:
                ' CardTransaction, Debtor, InvoiceTransID and TransNo. The table name is part of
                ' each index name because SQLite index names must be unique across the database,
                ' so the Master table needs distinct ones.
                mySQLBuilder.AppendLine("CREATE INDEX " & myTable & "_CardTransaction" & " On " & myTable & " (CardTransaction)")
                SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL(mySQLBuilder.ToString)
                If Not SQLIteCreateResult.Success Then
                    ret.Success = False
                    ret.ErrorContext = SQLIteCreateResult.ErrorContext
                    Return ret
                End If


                mySQLBuilder = New Text.StringBuilder
                mySQLBuilder.AppendLine("CREATE INDEX " & myTable & "_Debtor" & " On " & myTable & " (Debtor)")
                SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL(mySQLBuilder.ToString)
                If Not SQLIteCreateResult.Success Then
                    ret.Success = False
                    ret.ErrorContext = SQLIteCreateResult.ErrorContext
                    Return ret
                End If


                mySQLBuilder = New Text.StringBuilder
                mySQLBuilder.AppendLine("CREATE INDEX " & myTable & "_InvoiceTransID" & " On " & myTable & " (InvoiceTransID)")
                SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL(mySQLBuilder.ToString)
                If Not SQLIteCreateResult.Success Then
                    ret.Success = False
                    ret.ErrorContext = SQLIteCreateResult.ErrorContext
                    Return ret
                End If


                mySQLBuilder = New Text.StringBuilder
                mySQLBuilder.AppendLine("CREATE INDEX " & myTable & "_TransNo" & " On " & myTable & " (TransNo)")
                SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL(mySQLBuilder.ToString)
                If Not SQLIteCreateResult.Success Then
                    ret.Success = False
                    ret.ErrorContext = SQLIteCreateResult.ErrorContext
                    Return ret
                End If

                ' A version of -1 leads to a new tblSyncTables row for this table; any other
                ' version updates the existing row.
                If OldVersionNo.ReplyObject = -1 Then
                    SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & myTable & "',6)")
                    If Not SQLIteCreateResult.Success Then
                        ret.Success = False
                        ret.ErrorContext = SQLIteCreateResult.ErrorContext
                        Return ret
                    End If
                Else
                    SQLIteCreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=6 where TableName = '" & myTable & "'")
                    If Not SQLIteCreateResult.Success Then
                        ret.Success = False
                        ret.ErrorContext = SQLIteCreateResult.ErrorContext
                        Return ret
                    End If
                End If
                ' Tells callers the table was freshly created and holds no rows.
                ' GetDLReceiptToSyncAsync passes this flag on to GetToSyncAsync.
                ret.ReplyObject = False
            End If
            ' Reached only when no step above returned early, so only fully validated tables are
            ' remembered.
            LocalDatabase.ValidatedObjectList.Add(myTable & "")
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so it depends on LookupSQL
    ''' selecting every column. The three non-null GUID columns go through Guid.Parse, so text that
    ''' is not a GUID throws. The callers run it inside their own Try blocks. RecordDeleted and the
    ''' two sync timestamps are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDLReceiptModel
        Dim Modelx As New LKDLReceiptModel
        Modelx.TransID = Guid.Parse(sdr("TransID"))
        ' These plain assignments convert from the reader's Object values. Dates come back as the
        ' yyyy-MM-dd HH:mm text the sync writers stored, so seconds are already gone.
        Modelx.TransNo = sdr("TransNo")
        Modelx.TransDate = sdr("TransDate")
        Modelx.TransValue = sdr("TransValue")
        Modelx.ReceiptType = sdr("ReceiptType")
        Modelx.Narrative = sdr("Narrative")
        Modelx.ChequeNo = sdr("ChequeNo")
        Modelx.Debtor = Guid.Parse(sdr("Debtor"))
        Modelx.InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))
        ' The type tag names the target type, and the same tags are used with SetSQLiteNullable
        ' when the row is written.
        Modelx.CardTransaction = ReadSQLiteNullable(Of Guid)(sdr("CardTransaction"), "Guid")
        Modelx.PaySlipNo = sdr("PaySlipNo")
        Modelx.PaySlipDate = ReadSQLiteNullable(Of DateTime)(sdr("PaySlipDate"), "DateTime")
        Return Modelx
    End Function
    ''' <summary>
    ''' Returns the bare SELECT with no WHERE clause. Each lookup method appends its own filter, the
    ''' RecordDeleted check and a sort order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim myTable = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTable &= "Master"
        End If
        Return "Select * from " & myTable & ""
    End Function
    ''' <summary>
    ''' The server handles paging. For example, IncludeArchive True, Offset 0 and Take 50 give the
    ''' query string IncludeArchive=True&amp;Offset=0&amp;Take=50.
    ''' </summary>
    Public Async Function GetDLReceiptListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim myParam = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptListAsync", myParam, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' A single record uses the base DLReceipt path with its GUID in the default hyphenated text
    ''' form.
    ''' </summary>
    Public Async Function GetDLReceiptAsync(TransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DLReceiptModel))
        Dim myParam = String.Format("TransID={0}", TransID)
        Return Await GetAsync(Of DLReceiptModel)("DLReceipt", myParam, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The remote list-by methods share one pattern. One key value goes into a query string, and
    ''' the endpoint path repeats the method name.
    ''' </summary>
    Public Async Function GetDLReceiptByCardTransactionAsync(CardTransaction As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim myParam = String.Format("CardTransaction={0}", CardTransaction)
        Return Await GetListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptByCardTransactionAsync", myParam, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLReceiptByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim myParam = String.Format("Debtor={0}", Debtor)
        Return Await GetListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptByDebtorAsync", myParam, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLReceiptByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim myParam = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptByInvoiceTransIDAsync", myParam, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLReceiptByTransNoAsync(TransNo As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        ' The integer is formatted with no padding, so 42 is sent as TransNo=42.
        Dim myParam = String.Format("TransNo={0}", TransNo)
        Return Await GetListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptByTransNoAsync", myParam, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is reset only after the server reports success. A failed update leaves the
    ''' model's pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateDLReceiptAsync(DLReceiptModel As DLReceiptModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim myRet As ServerReplyContext = Await UpdateAsync(Of DLReceiptModel)("DLReceipt", DLReceiptModel, UseMaster).ConfigureAwait(False)
        If myRet.Success = True Then
            DLReceiptModel.AcceptAllChanges
        End If
        Return myRet
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent. An empty input returns a new
    ''' ServerReplyContext without calling the server. A non-empty list where nothing changed still
    ''' calls UpdateListAsync with an empty list.
    ''' </summary>
    Public Async Function UpdateDLReceiptListAsync(DLReceiptModels As List(Of DLReceiptModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If DLReceiptModels.Count > 0 Then
            Dim myListToUpdate As List(Of DLReceiptModel) = DLReceiptModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim myRet As ServerReplyContext = Await UpdateListAsync(Of DLReceiptModel)("DLReceipt", myListToUpdate, UseMaster).ConfigureAwait(False)
            If myRet.Success = True Then
                ' Only the models actually sent have their changes accepted. Unchanged models in
                ' the input are left alone.
                For Each myModel In myListToUpdate
                    myModel.AcceptAllChanges
                Next
            End If
            Return myRet
        Else
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Validation runs first so the local table exists before any sync rows are requested. Its
    ''' ReplyObject, False right after a rebuild, is passed through to GetToSyncAsync.
    ''' </summary>
    Public Async Function GetDLReceiptToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDLReceiptModel))
        Dim myValidateResults = ValidateLocalTable(UseMasterDatabase)
        If myValidateResults.Success Then
            Return Await GetToSyncAsync(Of syncDLReceiptModel)("DLReceipt", myValidateResults.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ret As New ServerLKModelListReplyContext(Of syncDLReceiptModel)
            ' On validation failure the server is never called, and the error is copied into the
            ' list reply.
            ret.SetError(myValidateResults.ErrorContext, "")
            Return ret
        End If
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so both entry points share the same upsert logic.
    ''' </summary>
    Public Async Function UpdateDLReceiptToSyncAsync(RecordInSync As Boolean, syncDLReceiptModel As syncDLReceiptModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateDLReceiptListToSyncAsync(RecordInSync, New List(Of syncDLReceiptModel) From {syncDLReceiptModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. The three commands are built once and reused, and
    ''' their parameters are cleared before each item. RecordInSync True marks a row as matching the
    ''' server: ModifiedDateTime is NULL and LastSyncDateTime is now. RecordInSync False records a
    ''' local edit: ModifiedDateTime is now and LastSyncDateTime comes from the model. Items are
    ''' written one by one, so rows written before a failure stay in the table.
    ''' </summary>
    Public Async Function UpdateDLReceiptListToSyncAsync(RecordInSync As Boolean, syncDLReceiptModels As List(Of syncDLReceiptModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim myValidateResults = ValidateLocalTable(UseMasterDatabase)
        If Not myValidateResults.Success Then
            Return myValidateResults.ToServerReplyContext
        End If
        Dim myTable = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTable &= "Master"
        End If
        ' The table name is joined into the text because SQL parameters can only carry values, not
        ' identifiers.
        Dim mySQLi_CheckIfExists As New SqliteCommand("Select [TransID] from " & myTable & " where TransID = @TransID", LocalDatabase.LocalDatabaseConnection)
        mySQLi_CheckIfExists.CommandType = CommandType.Text
        ' The update leaves RecordDeleted untouched, so a soft-deleted row stays hidden from
        ' lookups even when it is updated again.
        Dim mySQLi_Update As New SqliteCommand("Update " & myTable & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransDate] = @TransDate,[TransValue] = @TransValue,[ReceiptType] = @ReceiptType,[Narrative] = @Narrative,[ChequeNo] = @ChequeNo,[Debtor] = @Debtor,[InvoiceTransID] = @InvoiceTransID,[CardTransaction] = @CardTransaction,[PaySlipNo] = @PaySlipNo,[PaySlipDate] = @PaySlipDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", LocalDatabase.LocalDatabaseConnection)
        mySQLi_Update.CommandType = CommandType.Text
        Dim mySQLi_Insert As New SqliteCommand("Insert into " & myTable & "([TransID],[TransNo],[TransDate],[TransValue],[ReceiptType],[Narrative],[ChequeNo],[Debtor],[InvoiceTransID],[CardTransaction],[PaySlipNo],[PaySlipDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@TransValue,@ReceiptType,@Narrative,@ChequeNo,@Debtor,@InvoiceTransID,@CardTransaction,@PaySlipNo,@PaySlipDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        mySQLi_Insert.CommandType = CommandType.Text

        Dim ret As New ServerReplyContext
        Try
            For Each syncDLReceiptModel In syncDLReceiptModels
                Dim RecordExists As Boolean = False
                ' On a new database the existence query is skipped and every item is inserted. Two
                ' items with the same TransID in one call would then break the primary key on the
                ' second insert.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    mySQLi_CheckIfExists.Parameters.Clear()
                    mySQLi_CheckIfExists.Parameters.AddWithValue("@TransID", syncDLReceiptModel.TransID.ToString)

                    Try
                        Using mySQLiteReader = Await mySQLi_CheckIfExists.ExecuteReaderAsync()
                            ' Any returned row marks the record as present. TransID is the primary
                            ' key, so at most one row can match.
                            While mySQLiteReader.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_CheckIfExists)
                        ' A failed existence check returns at once. The Finally block below still
                        ' disposes all three commands.
                        Return ret
                    End Try
                End If

                If RecordExists Then
                    mySQLi_Update.Parameters.Clear()
                    Try
                        mySQLi_Update.Parameters.AddWithValue("@TransID", syncDLReceiptModel.TransID.ToString)
                        mySQLi_Update.Parameters.AddWithValue("@TransNo", syncDLReceiptModel.TransNo)
                        ' Dates are stored at minute precision, so a time of 14:37:52 is saved as
                        ' 14:37, and ReadLookup reads back that truncated value.
                        mySQLi_Update.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncDLReceiptModel.TransDate))
                        mySQLi_Update.Parameters.AddWithValue("@TransValue", syncDLReceiptModel.TransValue)
                        mySQLi_Update.Parameters.AddWithValue("@ReceiptType", syncDLReceiptModel.ReceiptType)
                        mySQLi_Update.Parameters.AddWithValue("@Narrative", syncDLReceiptModel.Narrative)
                        mySQLi_Update.Parameters.AddWithValue("@ChequeNo", syncDLReceiptModel.ChequeNo)
                        mySQLi_Update.Parameters.AddWithValue("@Debtor", syncDLReceiptModel.Debtor.ToString)
                        mySQLi_Update.Parameters.AddWithValue("@InvoiceTransID", syncDLReceiptModel.InvoiceTransID.ToString)
                        mySQLi_Update.Parameters.AddWithValue("@CardTransaction", SetSQLiteNullable(syncDLReceiptModel.CardTransaction, "Guid"))
                        mySQLi_Update.Parameters.AddWithValue("@PaySlipNo", syncDLReceiptModel.PaySlipNo)
                        mySQLi_Update.Parameters.AddWithValue("@PaySlipDate", SetSQLiteNullable(syncDLReceiptModel.PaySlipDate, "DateTime"))
                        ' Chooses which timestamp records the write. Later sync passes can use a
                        ' non-null ModifiedDateTime to tell local edits from rows copied from the
                        ' server.
                        If RecordInSync = True Then
                            mySQLi_Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            mySQLi_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            mySQLi_Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            mySQLi_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDLReceiptModel.LastSyncDateTime))
                        End If

                        Await mySQLi_Update.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Update)
                        ' An update failure returns with the failing command's text and parameters
                        ' attached.
                        Return ret
                    End Try

                Else

                    Try
                        mySQLi_Insert.Parameters.Clear()
                        mySQLi_Insert.Parameters.AddWithValue("@TransID", syncDLReceiptModel.TransID.ToString)
                        mySQLi_Insert.Parameters.AddWithValue("@TransNo", syncDLReceiptModel.TransNo)
                        mySQLi_Insert.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncDLReceiptModel.TransDate))
                        mySQLi_Insert.Parameters.AddWithValue("@TransValue", syncDLReceiptModel.TransValue)
                        mySQLi_Insert.Parameters.AddWithValue("@ReceiptType", syncDLReceiptModel.ReceiptType)
                        mySQLi_Insert.Parameters.AddWithValue("@Narrative", syncDLReceiptModel.Narrative)
                        mySQLi_Insert.Parameters.AddWithValue("@ChequeNo", syncDLReceiptModel.ChequeNo)
                        mySQLi_Insert.Parameters.AddWithValue("@Debtor", syncDLReceiptModel.Debtor.ToString)
                        mySQLi_Insert.Parameters.AddWithValue("@InvoiceTransID", syncDLReceiptModel.InvoiceTransID.ToString)
                        mySQLi_Insert.Parameters.AddWithValue("@CardTransaction", SetSQLiteNullable(syncDLReceiptModel.CardTransaction, "Guid"))
                        mySQLi_Insert.Parameters.AddWithValue("@PaySlipNo", syncDLReceiptModel.PaySlipNo)
                        mySQLi_Insert.Parameters.AddWithValue("@PaySlipDate", SetSQLiteNullable(syncDLReceiptModel.PaySlipDate, "DateTime"))
                        If RecordInSync = True Then
                            mySQLi_Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            mySQLi_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            mySQLi_Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            mySQLi_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDLReceiptModel.LastSyncDateTime))
                        End If

                        Await mySQLi_Insert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Insert)
                        ' An insert failure leaves the loop rather than returning, and then falls
                        ' through to the same Return with Success False. Items after the failing
                        ' one are not written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ret.Success = False
            ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ret.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every path, including the early Returns inside the loop, so the
            ' commands are always disposed.
            mySQLi_CheckIfExists.Dispose()
            mySQLi_Update.Dispose()
            mySQLi_Insert.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Removes a single local record. RecordInSync True deletes the row physically. False sets
    ''' RecordDeleted = 1 so lookups hide the row while it stays in the table. A TransID with no
    ''' matching row affects zero rows and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteDLReceiptToSyncAsync(RecordInSync As Boolean, TransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim myValidateResults = ValidateLocalTable(UseMasterDatabase)
        If Not myValidateResults.Success Then
            Return myValidateResults.ToServerReplyContext
        End If
        Dim myTable = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTable &= "Master"
        End If
        Dim ret As New ServerReplyContext
        If RecordInSync = True Then
            Dim mySQLi_Delete As New SqliteCommand("Delete from " & myTable & " where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
            Try
                mySQLi_Delete.CommandType = CommandType.Text
                mySQLi_Delete.Parameters.AddWithValue("@TransID", TransID.ToString)
                Await mySQLi_Delete.ExecuteNonQueryAsync()
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Delete)
            Finally
                mySQLi_Delete.Dispose()
            End Try
        Else
            Dim mySQLi_Delete As New SqliteCommand("Update " & myTable & " Set RecordDeleted = 1 where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
            Try
                mySQLi_Delete.CommandType = CommandType.Text
                mySQLi_Delete.Parameters.AddWithValue("@TransID", TransID.ToString)
                Await mySQLi_Delete.ExecuteNonQueryAsync()
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Delete)
            Finally
                mySQLi_Delete.Dispose()
            End Try
        End If
        Return ret
    End Function
    ''' <summary>
    ''' The list form of the delete. The GUIDs are joined into one IN clause, so the matching rows
    ''' are removed or flagged by a single statement.
    ''' </summary>
    Public Async Function DeleteDLReceiptListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim myValidateResults = ValidateLocalTable(UseMasterDatabase)
        If Not myValidateResults.Success Then
            Return myValidateResults.ToServerReplyContext
        End If
        Dim myTable = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTable &= "Master"
        End If
        Dim myGuidList As String = ""
        For Each tId In syncTransIDGuids
            If myGuidList <> "" Then
                myGuidList &= ","
            End If
            ' Each GUID is quoted as text to match the stored form. Two IDs give 'id1','id2', and
            ' the comma is added only from the second ID onward.
            myGuidList &= "'" & tId.ToString & "'"
        Next

        Dim ret As New ServerReplyContext
        If RecordInSync = True Then
            Dim mySQLi_Delete As New SqliteCommand("Delete from " & myTable & " where [TransID] In (" & myGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                mySQLi_Delete.CommandType = CommandType.Text
                Await mySQLi_Delete.ExecuteNonQueryAsync()
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Delete)
            Finally
                mySQLi_Delete.Dispose()
            End Try
        Else
            Dim mySQLi_Delete As New SqliteCommand("Update " & myTable & " Set RecordDeleted = 1 where [TransID] In (" & myGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                mySQLi_Delete.CommandType = CommandType.Text
                Await mySQLi_Delete.ExecuteNonQueryAsync()
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(mySQLi_Delete)
            Finally
                mySQLi_Delete.Dispose()
            End Try
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Returns every non-deleted row that matches an optional raw SQL predicate, sorted by
    ''' GetLookupListSortOrder or else by TransNo. For example, Predicate "Debtor = 'x'" yields:
    ''' Select * from tblDLReceipt where (Debtor = 'x') and tblDLReceipt.RecordDeleted = 0 order by
    ''' tblDLReceipt.TransNo.
    ''' </summary>
    Public Async Function DLReceiptLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))
        Dim Ret As New ServerLKModelListReplyContext(Of LKDLReceiptModel)
        Dim myValidateResult = ValidateLocalTable(UseMasterDatabase)
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If

        If myValidateResult.Success Then
            Dim WhereClause As String = ""
            ' The result is appended as is, so GetLookupListSortOrder must return a complete order
            ' by clause or an empty string.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & myTableName & ".TransNo"
            End If
            WhereClause = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                WhereClause &= " where " & myTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter.
                WhereClause &= " where (" & Predicate & ") and " & myTableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using sqliSrv As New SqliteCommand(WhereClause, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqliSrv.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqliSrv.ExecuteReaderAsync
                        While sdr.Read
                            Ret.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' Rows read before an exception stay in ModelList, but Success is set to
                    ' False.
                    Ret.Success = False
                    Ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
                End Try
            End Using
        Else
            Ret.Success = False
            Ret.ErrorContext = myValidateResult.ErrorContext
        End If
        Return Ret
    End Function
    ''' <summary>
    ''' Fetches one non-deleted row by TransID. If several rows were read, the last one would win;
    ''' the primary key allows at most one. When nothing matches, ret.Model is not assigned and
    ''' Success is not changed.
    ''' </summary>
    Public Async Function DLReceiptLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDLReceiptModel))
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            Dim failRet As New ServerLKModelReplyContext(Of LKDLReceiptModel)
            failRet.Success = False
            failRet.ErrorContext = ValidateResult.ErrorContext
            Return failRet
        End If
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If
        Dim ret As New ServerLKModelReplyContext(Of LKDLReceiptModel)
        ' The GUID is placed into the SQL text in its hyphenated form, matching how the sync
        ' writers store TransID.
        Using sqliSrv As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TransID = '{0}' and " & myTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                sqliSrv.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqliSrv.ExecuteReaderAsync
                    While sdr.Read
                        ret.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
            End Try
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Lists the non-deleted rows linked to one card transaction, using the CardTransaction index.
    ''' The placeholder is added to the WHERE text first, and String.Format fills it in afterwards.
    ''' </summary>
    Public Async Function DLReceiptLookupByCardTransactionAsync(CardTransaction As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLReceiptModel))
        Dim ret As New ServerModelListReplyContext(Of LKDLReceiptModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            ret.Success = False
            ret.ErrorContext = ValidateResult.ErrorContext
            Return ret
        End If
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If
        Dim WhereClause As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & myTableName & ".TransNo"
        End If
        WhereClause = LookupSQL(UseMasterDatabase)
        ' Rows whose CardTransaction is NULL never equal a quoted GUID, so they are never returned
        ' here.
        WhereClause &= " where " & myTableName & ".CardTransaction = '{0}' and " & myTableName & ".RecordDeleted=0 " & SortOrder
        Using sqliSrv As New SqliteCommand(String.Format(WhereClause, CardTransaction), LocalDatabase.LocalDatabaseConnection)
            Try
                sqliSrv.CommandType = CommandType.Text
                Using sdr = Await sqliSrv.ExecuteReaderAsync
                    While sdr.Read
                        ret.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
            End Try
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' The same as the CardTransaction lookup, but it filters on the indexed Debtor column.
    ''' </summary>
    Public Async Function DLReceiptLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLReceiptModel))
        Dim ret As New ServerModelListReplyContext(Of LKDLReceiptModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            ret.Success = False
            ret.ErrorContext = ValidateResult.ErrorContext
            Return ret
        End If
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If
        Dim WhereClause As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & myTableName & ".TransNo"
        End If
        WhereClause = LookupSQL(UseMasterDatabase)
        WhereClause &= " where " & myTableName & ".Debtor = '{0}' and " & myTableName & ".RecordDeleted=0 " & SortOrder
        Using sqliSrv As New SqliteCommand(String.Format(WhereClause, Debtor), LocalDatabase.LocalDatabaseConnection)
            Try
                sqliSrv.CommandType = CommandType.Text
                Using sdr = Await sqliSrv.ExecuteReaderAsync
                    While sdr.Read
                        ret.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
            End Try
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' The same pattern, filtering on InvoiceTransID. The quoted GUID text matches the stored
    ''' ToString form.
    ''' </summary>
    Public Async Function DLReceiptLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLReceiptModel))
        Dim ret As New ServerModelListReplyContext(Of LKDLReceiptModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            ret.Success = False
            ret.ErrorContext = ValidateResult.ErrorContext
            Return ret
        End If
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If
        Dim WhereClause As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & myTableName & ".TransNo"
        End If
        WhereClause = LookupSQL(UseMasterDatabase)
        WhereClause &= " where " & myTableName & ".InvoiceTransID = '{0}' and " & myTableName & ".RecordDeleted=0 " & SortOrder
        Using sqliSrv As New SqliteCommand(String.Format(WhereClause, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
            Try
                sqliSrv.CommandType = CommandType.Text
                Using sdr = Await sqliSrv.ExecuteReaderAsync
                    While sdr.Read
                        ret.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
            End Try
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' The same pattern, keyed on the integer TransNo. The default sort on TransNo is therefore
    ''' trivial when matches share one number.
    ''' </summary>
    Public Async Function DLReceiptLookupByTransNoAsync(TransNo As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLReceiptModel))
        Dim ret As New ServerModelListReplyContext(Of LKDLReceiptModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            ret.Success = False
            ret.ErrorContext = ValidateResult.ErrorContext
            Return ret
        End If
        Dim myTableName = "tblDLReceipt"
        If UseMasterDatabase = True Then
            myTableName &= "Master"
        End If
        Dim WhereClause As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & myTableName & ".TransNo"
        End If
        WhereClause = LookupSQL(UseMasterDatabase)
        ' The number is written inside quotes, so 42 produces (TransNo = '42'). Unlike the other
        ' filters, the column name is not qualified with the table name.
        WhereClause &= " where (TransNo = '{0}') and " & myTableName & ".RecordDeleted=0 " & SortOrder
        Using sqliSrv As New SqliteCommand(String.Format(WhereClause, TransNo), LocalDatabase.LocalDatabaseConnection)
            Try
                sqliSrv.CommandType = CommandType.Text
                Using sdr = Await sqliSrv.ExecuteReaderAsync
                    While sdr.Read
                        ret.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ret.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqliSrv)
            End Try
        End Using
        Return ret
    End Function


End Class
