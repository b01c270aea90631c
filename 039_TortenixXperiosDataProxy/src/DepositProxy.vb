' Keeps a local SQLite table of deposit records in step with a remote service and reads lookup
' rows from that table. Every local method picks tblDeposit, or tblDepositMaster when
' UseMasterDatabase is set. ValidateLocalTable creates or rebuilds that table, so it has to
' succeed before the insert, update, delete and lookup methods can find it. The sync methods
' upsert or delete rows inside one transaction. RecordInSync decides whether a row is stamped as
' matching the server or as locally modified. Model-level reads and writes go to inherited
' base-class calls under the "Deposit" route, and the local table is not touched on that path.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class DepositProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Only runs the base constructor, so APIKey, UseMasterDatabase and UseUnauthorisedAPIService
    ''' keep whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload
    ''' below, so the overload chosen changes how remote calls are made.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject reports True when the table already matched the expected version and False when
    ''' it was dropped and created again. Callers can use this to tell that any earlier local rows
    ''' were lost.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rContext As New ServerObjectReplyContext(Of Boolean)
        rContext.ReplyObject = True

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If

        Using con As New DatabaseConnection
            ' Expected schema version for this table. Raising it makes the next call drop and
            ' recreate the table.
            Dim cVersion As Integer = 1
            Dim vrContext = LocalDatabase.GetLocalObjectVersionNo(lTableName, con.Connection)
            ' A failed version read jumps straight to the return with ReplyObject False, copying
            ' the failure carried by vrContext.
            If Not vrContext.Success Then
                rContext = vrContext.AsServerObjectReplyContext(Of Boolean)(False)
                GoTo JustReturn
            End If

            Dim tcontext = LocalDatabase.TableExists(lTableName, con.Connection)
            If Not tcontext.Success Then
                Return tcontext
            End If

            ' Rebuilds when the stored version differs or the table is missing. For example, a
            ' stored version of 0 with the table present drops it and runs the create statements,
            ' while version 1 with the table present does nothing.
            If vrContext.ReplyObject <> cVersion OrElse Not tcontext.ReplyObject Then
                ' Drops only when the table exists, so a first run goes straight to creation.
                If tcontext.ReplyObject Then
                    Dim dcontext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lTableName, con.Connection)
                    If Not dcontext.Success Then
                        rContext.Success = False
                        rContext.ErrorContext = dcontext.ErrorContext
                        Return rContext
                    End If
                End If

                ' The create statements depend on UseMasterDatabase and run in list order, and the
                ' first failure stops the loop. Any statement already applied before that failure
                ' is not undone here.
                Dim Statements As List(Of String) = DepositModel.GetCreateSQLite(UseMasterDatabase)
                For Each SQL As String In Statements
                    Dim ccontext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, con.Connection)
                    If Not ccontext.Success Then
                        rContext.Success = False
                        rContext.ErrorContext = ccontext.ErrorContext
                        Return rContext
                    End If
                Next

                rContext.ReplyObject = False

            End If
        End Using

JustReturn:
        Return rContext
    End Function

    ''' <summary>
    ''' Maps one reader row by column name, so any query passed to it must return these column
    ''' names. TransID and Debtor are stored as text and parsed back with Guid.Parse, which throws
    ''' on malformed text; DepositLookupAsync catches that throw. The four optional columns go
    ''' through CoreFunctions.ReadSQLiteNullable.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDepositModel
        Return New LKDepositModel With {.TransID = Guid.Parse(CStr(sdr("TransID"))),
                                        .TransDate = CType(sdr("TransDate"), Date),
                                        .TransValue = CType(sdr("TransValue"), Decimal),
                                        .ReceiptType = CType(sdr("ReceiptType"), Byte),
                                        .Narrative = CType(sdr("Narrative"), String),
                                        .Debtor = Guid.Parse(CStr(sdr("Debtor"))),
                                        .SourceType = CType(sdr("SourceType"), Byte),
                                        .SourceID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SourceID"), NameOf(Guid)),
                                        .CardTransaction = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction"), NameOf(Guid)),
                                        .RefundDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("RefundDate"), NameOf(DateTime)),
                                        .RefundCardTransaction = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RefundCardTransaction"), NameOf(Guid))
                                       }

    End Function

    ''' <summary>
    ''' Returns the unfiltered select that DepositLookupAsync extends with its where and order
    ''' clauses.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If

        Return "Select * from " & lTableName & ""
    End Function

    ''' <summary>
    ''' Passes the paging, customer, owner and split-mode arguments unchanged to the base
    ''' GetToSyncAsync under the "Deposit" route.
    ''' </summary>
    Public Async Function GetDepositToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DepositModel))
        Return Await GetToSyncAsync(Of DepositModel)("Deposit", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so that one-row and many-row sync writes share the same
    ''' transaction and upsert path.
    ''' </summary>
    Public Async Function UpdateDepositToSyncAsync(RecordInSync As Boolean, DepositModel As DepositModel) As Task(Of ServerReplyContext)
        Dim DepositModels As New List(Of DepositModel) From {DepositModel}
        Return Await UpdateDepositListToSyncAsync(RecordInSync, DepositModels)
    End Function

    ''' <summary>
    ''' Upserts each model by TransID inside one transaction. A row that exists is updated and any
    ''' other row is inserted. On the first failure the method stops and does not commit.
    ''' </summary>
    Public Async Function UpdateDepositListToSyncAsync(RecordInSync As Boolean, DepositModels As List(Of DepositModel)) As Task(Of ServerReplyContext)
        Dim rContext As New ServerReplyContext

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If

        Using lCon As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True requests a deferred transaction, so locks are taken
            ' at the first read or write rather than at BEGIN.
            Using lTran As SqliteTransaction = lCon.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, so their
                ' parameters are cleared before each use.
                Dim idCommand As New SqliteCommand("Select [TransID] from " & lTableName & " where TransID = @TransID", lCon.Connection, lTran)
                idCommand.CommandType = CommandType.Text
                Dim updCommand As New SqliteCommand("Update " & lTableName & " Set [TransID] = @TransID,[TransDate] = @TransDate,[TransValue] = @TransValue,[ReceiptType] = @ReceiptType,[Narrative] = @Narrative,[Debtor] = @Debtor,[SourceType] = @SourceType,[SourceID] = @SourceID,[CardTransaction] = @CardTransaction,[RefundDate] = @RefundDate,[RefundCardTransaction] = @RefundCardTransaction,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", lCon.Connection, lTran)
                updCommand.CommandType = CommandType.Text

                ' New rows always start with RecordDeleted = 0. The update statement leaves
                ' RecordDeleted as it is, so a soft-deleted row stays flagged after an update.
                Dim insCommand As New SqliteCommand("Insert into " & lTableName & "([TransID],[TransDate],[TransValue],[ReceiptType],[Narrative],[Debtor],[SourceType],[SourceID],[CardTransaction],[RefundDate],[RefundCardTransaction],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransDate,@TransValue,@ReceiptType,@Narrative,@Debtor,@SourceType,@SourceID,@CardTransaction,@RefundDate,@RefundCardTransaction,@ModifiedDateTime,@LastSyncDateTime,0)", lCon.Connection, lTran)
                insCommand.CommandType = CommandType.Text

                Try
                    For Each model In DepositModels
                        Dim hasRecord As Boolean = False
                        idCommand.Parameters.Clear()
                        ' TransID is stored and matched as Guid.ToString text. Every query here
                        ' builds the same text form, so the WHERE matches compare like with like.
                        idCommand.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                        Try
                            Using dtr As SqliteDataReader = Await idCommand.ExecuteReaderAsync
                                ' Any returned row marks the record as present. The row content is
                                ' never read.
                                While dtr.Read
                                    hasRecord = True
                                End While
                            End Using
                        Catch ex As Exception
                            rContext.Success = False
                            rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(idCommand)
                            ' A failed existence check returns at once. The transaction is
                            ' disposed without Commit, so no writes from this batch are kept.
                            Return rContext
                        End Try

                        If hasRecord Then
                            updCommand.Parameters.Clear()
                            Try
                                updCommand.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                                ' ToLocalTime leaves a Local-kind date as it is and shifts a Utc
                                ' or Unspecified date from UTC. The result is stored as
                                ' year-month-day hour:minute:second.millisecond text, which sorts
                                ' in time order.
                                updCommand.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.TransDate.ToLocalTime))
                                updCommand.Parameters.AddWithValue("@TransValue", model.TransValue)
                                updCommand.Parameters.AddWithValue("@ReceiptType", model.ReceiptType)
                                updCommand.Parameters.AddWithValue("@Narrative", model.Narrative)
                                updCommand.Parameters.AddWithValue("@Debtor", model.Debtor.ToString)
                                updCommand.Parameters.AddWithValue("@SourceType", model.SourceType)
                                updCommand.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(model.SourceID, NameOf(Guid)))
                                updCommand.Parameters.AddWithValue("@CardTransaction", CoreFunctions.SetSQLiteNullable(model.CardTransaction, NameOf(Guid)))
                                updCommand.Parameters.AddWithValue("@RefundDate", CoreFunctions.SetSQLiteNullable(model.RefundDate, NameOf(DateTime)))
                                updCommand.Parameters.AddWithValue("@RefundCardTransaction", CoreFunctions.SetSQLiteNullable(model.RefundCardTransaction, NameOf(Guid)))

                                ' In sync: ModifiedDateTime is cleared and LastSyncDateTime is set
                                ' to the current local time. Not in sync: ModifiedDateTime is set
                                ' to now and the model's own LastSyncDateTime is kept.
                                If RecordInSync Then
                                    updCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await updCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rContext.Success = False
                                rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updCommand)
                                ' Exit For leaves the loop with Success False. The check after the
                                ' Finally then skips Commit, so earlier rows in the same batch are
                                ' not kept either.
                                Exit For
                            End Try
                        Else
                            insCommand.Parameters.Clear()
                            'Insert
                            Try
                                insCommand.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                                ' These parameters use the same formats as the update branch, so a
                                ' row reads back the same whichever branch wrote it.
                                insCommand.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.TransDate.ToLocalTime))
                                insCommand.Parameters.AddWithValue("@TransValue", model.TransValue)
                                insCommand.Parameters.AddWithValue("@ReceiptType", model.ReceiptType)
                                insCommand.Parameters.AddWithValue("@Narrative", model.Narrative)
                                insCommand.Parameters.AddWithValue("@Debtor", model.Debtor.ToString)
                                insCommand.Parameters.AddWithValue("@SourceType", model.SourceType)
                                insCommand.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(model.SourceID, NameOf(Guid)))
                                insCommand.Parameters.AddWithValue("@CardTransaction", CoreFunctions.SetSQLiteNullable(model.CardTransaction, NameOf(Guid)))
                                insCommand.Parameters.AddWithValue("@RefundDate", CoreFunctions.SetSQLiteNullable(model.RefundDate, NameOf(DateTime)))
                                insCommand.Parameters.AddWithValue("@RefundCardTransaction", CoreFunctions.SetSQLiteNullable(model.RefundCardTransaction, NameOf(Guid)))

                                If RecordInSync Then
                                    insCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await insCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rContext.Success = False
                                rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insCommand)
                                Exit For
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    rContext.Success = False
                    rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rContext.ErrorContext.AdditionalInformation = "Connection String : " & lCon.Connection.ConnectionString
                Finally
                    ' The commands were not created in Using blocks, so they are disposed here on
                    ' every path, including the early Return.
                    idCommand.Dispose()
                    updCommand.Dispose()
                    insCommand.Dispose()
                End Try
                ' Commit runs only when no catch has set Success to False. Otherwise disposing the
                ' transaction discards the batch.
                If rContext.Success Then
                    lTran.Commit()
                End If
            End Using
        End Using

        Return rContext
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed. Otherwise it is only flagged RecordDeleted =
    ''' 1, which DepositLookupAsync then filters out.
    ''' </summary>
    Public Async Function DeleteDepositToSyncAsync(RecordInSync As Boolean, TransID As Guid) As Task(Of ServerReplyContext)
        Dim rContext As New ServerReplyContext

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If

        Using lCon As New DatabaseConnection
            Using lTran As SqliteTransaction = lCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using updCommand As New SqliteCommand("Delete from " & lTableName & " where [TransID] = @TransID", lCon.Connection, lTran)
                        updCommand.CommandType = CommandType.Text
                        Try
                            updCommand.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await updCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rContext.Success = False
                            rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updCommand)
                        End Try
                    End Using

                Else

                    Using updCommand As New SqliteCommand("Update " & lTableName & " Set RecordDeleted = 1 where [TransID] = @TransID", lCon.Connection, lTran)
                        updCommand.CommandType = CommandType.Text
                        Try
                            updCommand.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await updCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rContext.Success = False
                            rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updCommand)
                        End Try
                    End Using

                End If
                ' Commit runs on both branches even after a caught failure. The error is reported
                ' only through rContext.
                lTran.Commit()
            End Using
        End Using
        Return rContext
    End Function

    ''' <summary>
    ''' Same two delete modes as DeleteDepositToSyncAsync, but applied to all given IDs with a
    ''' single IN statement.
    ''' </summary>
    Public Async Function DeleteDepositListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rContext As New ServerReplyContext

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If
        Dim sList As String = ""

        For Each TransID As Guid In syncTransIDGuids
            If sList <> "" Then
                sList &= ","
            End If
            ' Builds the quoted IN list in Guid.ToString form, for example two IDs become
            ' 'id1','id2', matching the text stored for TransID.
            sList &= "'" & TransID.ToString & "'"
        Next

        Using lCon As New DatabaseConnection
            Using lTran As SqliteTransaction = lCon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using updCommand As New SqliteCommand("Delete from " & lTableName & " where [TransID] In (" & sList & ")", lCon.Connection, lTran)

                        Try
                            updCommand.CommandType = CommandType.Text
                            Await updCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rContext.Success = False
                            rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updCommand)
                        End Try
                    End Using

                Else

                    Using updCommand As New SqliteCommand("Update " & lTableName & " Set RecordDeleted = 1 where [TransID] In (" & sList & ")", lCon.Connection, lTran)

                        Try
                            updCommand.CommandType = CommandType.Text
                            Await updCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rContext.Success = False
                            rContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updCommand)
                        End Try
                    End Using

                End If
                ' As in the single-row delete, Commit runs whether or not the statement failed.
                lTran.Commit()
            End Using
        End Using
        Return rContext
    End Function

    ''' <summary>
    ''' Returns every row with RecordDeleted = 0 that also satisfies the optional Predicate, mapped
    ''' through ReadLookup. The Predicate is pasted into the SQL as written, so it must name columns
    ''' with the same table prefix that LookupSQL selects from.
    ''' </summary>
    Public Async Function DepositLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDepositModel))
        Dim lReturn As New ServerLKModelListReplyContext(Of LKDepositModel)

        Dim lModels = New List(Of LKDepositModel)

        Dim lTableName As String = "tblDeposit"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If
        Dim lSQLstring As String = ""

        ' The sort clause comes from the base class. When it is empty, rows are ordered by
        ' TransDate.
        Dim lSort As String = GetLookupListSortOrder()
        If lSort = "" Then
            lSort = "order by " & lTableName & ".TransDate"
        End If

        lSQLstring = LookupSQL()
        If Predicate = "" Then
            lSQLstring &= " where " & lTableName & ".RecordDeleted = 0 " & lSort
        Else
            ' The Predicate is wrapped in parentheses so an OR inside it cannot bypass the deleted
            ' filter. For example, "A or B" becomes "where (A or B) and tblDeposit.RecordDeleted =
            ' 0 order by tblDeposit.TransDate".
            lSQLstring &= " where (" & Predicate & ") and " & lTableName & ".RecordDeleted = 0 " & lSort
        End If

        Using lCon As New DatabaseConnection
            Using lcmd As New SqliteCommand(lSQLstring, lCon.Connection)
                Try
                    lcmd.CommandType = CommandType.Text
                    Using dtr As SqliteDataReader = Await lcmd.ExecuteReaderAsync
                        While dtr.Read
                            lModels.Add(ReadLookup(dtr))
                        End While
                    End Using
                    ' ModelList is set only on success. In the catch path it is left untouched and
                    ' Success is set to False.
                    lReturn.ModelList = lModels
                    Return lReturn
                Catch ex As Exception
                    lReturn.Success = False
                    lReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lcmd)
                    Return lReturn
                End Try
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Reuses DepositLookupAsync with a TransID predicate. When no row matches, Model is Nothing
    ''' while the reply still counts as a success.
    ''' </summary>
    Public Async Function DepositLookupItemAsync(TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDepositModel))
        Dim lReturn As New ServerLKModelReplyContext(Of LKDepositModel)

        ' This table name must equal the one LookupSQL selects from, or the predicate's column
        ' prefix would not resolve.
        Dim lTable As String = If(UseMasterDatabase, "tblDepositMaster", "tblDeposit")
        Dim lLookups As ServerLKModelListReplyContext(Of LKDepositModel) = Await DepositLookupAsync(String.Format(lTable & ".TransID = '{0}'", TransID))
        If lLookups.Success Then
            lReturn.Model = lLookups.ModelList.FirstOrDefault
        Else
            lReturn.SetError(lLookups.ErrorContext)
        End If

        Return lReturn
    End Function

    Public Async Function DepositLookupByCardTransactionAsync(CardTransaction As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDepositModel))

        Dim lTable As String = If(UseMasterDatabase, "tblDepositMaster", "tblDeposit")
        ' The Guid is formatted into the predicate in the same ToString text form that the sync
        ' writes store.
        Return Await DepositLookupAsync(String.Format("{0}.CardTransaction = '{1}'", lTable, CardTransaction))

    End Function

    Public Async Function DepositLookupByRefundCardTransactionAsync(RefundCardTransaction As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDepositModel))

        Dim lTable As String = If(UseMasterDatabase, "tblDepositMaster", "tblDeposit")
        ' Any number of rows can match, and deleted rows are still filtered out by
        ' DepositLookupAsync.
        Return Await DepositLookupAsync(String.Format("{0}.RefundCardTransaction = '{1}'", lTable, RefundCardTransaction))

    End Function

    Public Async Function DepositLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDepositModel))

        Dim lTable As String = If(UseMasterDatabase, "tblDepositMaster", "tblDeposit")
        ' Returns the debtor's rows that are not deleted, ordered as in DepositLookupAsync.
        Return Await DepositLookupAsync(String.Format("{0}.Debtor = '{1}'", lTable, Debtor))

    End Function

    Public Async Function GetDepositModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DepositModel))
        ' Booleans format as True or False, so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of DepositModel)("Deposit/GetDepositModelList", params).ConfigureAwait(False)
    End Function

    Public Async Function GetDepositModelAsync(TransID As Guid) As Task(Of ServerModelReplyContext(Of DepositModel))
        Dim params As String = String.Format("TransID={0}", TransID)
        ' Unlike the list calls, a single model is fetched from the bare "Deposit" route using
        ' only the TransID parameter.
        Return Await GetModelAsync(Of DepositModel)("Deposit", params).ConfigureAwait(False)
    End Function

    Public Async Function GetDepositModelListByCardTransactionAsync(CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of DepositModel))
        Dim params As String = String.Format("CardTransaction={0}", CardTransaction)
        Return Await GetModelListAsync(Of DepositModel)("Deposit/GetDepositModelListByCardTransaction", params).ConfigureAwait(False)
    End Function

    Public Async Function GetDepositModelListByRefundCardTransactionAsync(RefundCardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of DepositModel))
        Dim params As String = String.Format("RefundCardTransaction={0}", RefundCardTransaction)
        Return Await GetModelListAsync(Of DepositModel)("Deposit/GetDepositModelListByRefundCardTransaction", params).ConfigureAwait(False)
    End Function

    Public Async Function GetDepositModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DepositModel))
        Dim params As String = String.Format("Debtor={0}", Debtor)
        Return Await GetModelListAsync(Of DepositModel)("Deposit/GetDepositModelListByDebtor", params).ConfigureAwait(False)
    End Function

    Public Async Function UpdateDepositModelAsync(DepositModel As DepositModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only on success, so a failed send leaves the model still marked as
        ' changed.
        Dim rContext As ServerReplyContext = Await UpdateModelAsync("Deposit", DepositModel).ConfigureAwait(False)
        If rContext.Success Then
            DepositModel.AcceptAllChanges()
        End If
        Return rContext
    End Function

    Public Async Function UpdateDepositModelListAsync(DepositModels As List(Of DepositModel)) As Task(Of ServerReplyContext)

        ' An empty input list returns a fresh reply without any remote call.
        If DepositModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list is
            ' still sent, because only an empty input list is skipped.
            Dim modelsToSend = DepositModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim rContext = Await UpdateModelListAsync("Deposit", modelsToSend).ConfigureAwait(False)
            If rContext.Success Then
                ' Change tracking is reset only on models that were actually sent, and only after
                ' the service reports success.
                For Each model In modelsToSend
                    model.AcceptAllChanges()
                Next
            End If
            Return rContext
        End If
        Return New ServerReplyContext
    End Function

End Class
