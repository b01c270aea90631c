' Gives client code access to receipt records in two ways. Remote calls turn typed arguments into
' query strings for the base proxy's service helpers. Local calls work directly on a SQLite table
' named tblDLReceipt, or tblDLReceiptMaster when UseMasterDatabase is set. The local table must
' exist before lookups or sync writes run, and ValidateLocalTable creates or rebuilds it when it
' is missing or its version differs. Sync writers upsert rows and either delete them or set
' RecordDeleted, while the lookup methods read only rows whose RecordDeleted is 0, through
' LookupSQL and ReadLookup. Each local method opens its own DatabaseConnection, and the write
' methods run their statements inside one transaction.
Imports System.Reflection

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Microsoft.Data.Sqlite
Imports System.Data.Common


Partial Public Class DLReceiptProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing beyond the base constructor, so UseMasterDatabase, UseUnauthorisedAPIService
    ''' and APIKey keep whatever values TortenixBaseProxy gives them.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, while the UseMaster-only overload
    ''' below defaults it to False. Callers that switch overloads without passing the flag get a
    ''' different setting.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)

        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster

        Me.APIKey = APIKey

    End Sub
    ''' <summary>
    ''' Leaves APIKey at its base value. UseMaster decides which local table every SQLite method
    ''' below targets.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)

        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version and was left alone.
    ''' False means it was just created or rebuilt, or that a lookup failed. A failed
    ''' table-existence check returns that check's own reply unchanged.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim result As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The same name rule appears in every local method here: "tblDLReceipt", with "Master"
        ' appended when UseMasterDatabase is set. The Master and non-Master tables are validated
        ' separately.
        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Expected schema version. Raising this number makes the next call drop and recreate any
        ' table whose stored version differs.
        Dim VersionNo = 1
        Using Conn As New DatabaseConnection
            Dim IVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, Conn.Connection)
            If Not IVersion.Success Then
                ' A failed version lookup stops before the table is touched, and the reply carries
                ' that failure with ReplyObject False.
                result = IVersion.AsServerObjectReplyContext(Of Boolean)(False)
                Return (result)
            End If

            Dim ITable = LocalDatabase.TableExists(TableName, Conn.Connection)
            If Not ITable.Success Then
                Return (ITable)
            End If

            ' Rebuild when the stored version differs or the table is absent. For example, a
            ' stored version of 0 with the table present leads to a drop, then a run of the create
            ' statements, and a return of False.
            If IVersion.ReplyObject <> VersionNo OrElse ITable.ReplyObject = False Then
                ' Drop only when the table exists, so a first run on an empty database goes
                ' straight to creation.
                If ITable.ReplyObject Then
                    Dim iDrop = LocalDatabase.ExecuteLocalSQL(String.Format("Drop table {0}", TableName), Conn.Connection)

                    If Not iDrop.Success Then
                        result.Success = False
                        result.ErrorContext = iDrop.ErrorContext


                        Return (result)
                    End If
                End If

                ' DLReceiptModel supplies the create statements for the chosen table variant. They
                ' run in list order, and the first failure stops the loop with the error copied
                ' into the result.
                Dim aryTables As List(Of String) = DLReceiptModel.GetCreateSQLite(UseMasterDatabase)
                For Each sTable In aryTables

                    Dim i = LocalDatabase.ExecuteLocalSQL(sTable, Conn.Connection)
                    If Not i.Success Then
                        result.Success = False
                        result.ErrorContext = i.ErrorContext
                        Return (result)
                    End If
                Next
                ' Tells the caller the table was freshly built. Any rows it held before a rebuild
                ' are gone.
                result.ReplyObject = False
            End If
        End Using



        Return (result)
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name. Columns read with CType or
    ''' Guid.Parse must hold a value, because a NULL there raises an exception. DLReceiptLookupAsync
    ''' catches that and reports it as a failed reply. CardTransaction, PaySlipDate and AcademicYear
    ''' go through ReadSQLiteNullable so that NULL is allowed for them.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDLReceiptModel

        Dim m As LKDLReceiptModel = New LKDLReceiptModel()


        ' GUID columns are stored as text, which is how the sync writers save them with ToString,
        ' so they are parsed back here.
        CType(m, LKDLReceiptModel).TransID = Guid.Parse(sdr("TransID"))


        CType(m, LKDLReceiptModel).TransNo = CType(sdr("TransNo"), Integer)


        CType(m, LKDLReceiptModel).TransDate = CType(sdr("TransDate"), Date)


        CType(m, LKDLReceiptModel).TransValue = CType(sdr("TransValue"), Decimal)


        CType(m, LKDLReceiptModel).ReceiptType = CType(sdr("ReceiptType"), Byte)


        CType(m, LKDLReceiptModel).Status = CType(sdr("Status"), String)


        CType(m, LKDLReceiptModel).Narrative = CType(sdr("Narrative"), String)


        CType(m, LKDLReceiptModel).ChequeNo = CType(sdr("ChequeNo"), String)


        CType(m, LKDLReceiptModel).Debtor = Guid.Parse(sdr("Debtor"))


        CType(m, LKDLReceiptModel).InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))


        CType(m, LKDLReceiptModel).CardTransaction = ReadSQLiteNullable(Of Guid)(sdr("CardTransaction"), "Guid")


        CType(m, LKDLReceiptModel).PaySlipNo = CType(sdr("PaySlipNo"), String)


        CType(m, LKDLReceiptModel).PaySlipDate = ReadSQLiteNullable(Of DateTime)(sdr("PaySlipDate"), "DateTime")


        CType(m, LKDLReceiptModel).AcademicYear = ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid")


        Return (m)

    End Function
    ''' <summary>
    ''' Returns an unfiltered select over the active table. DLReceiptLookupAsync appends the WHERE
    ''' and ORDER BY clauses, so this text must end without one.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Return String.Format("Select * from {0}", TableName)
    End Function
    ''' <summary>
    ''' Remote call. The two GUIDs go into the query string in their default hyphenated text form,
    ''' and the reply lists the allocation models the service returns.
    ''' </summary>
    Public Async Function CreateInvoiceAllocationAsync(ByVal CardTransaction As Guid, PaymentSchedule As Guid) As Task(Of ServerModelListReplyContext(Of DLReceipt_CreateInvoiceAllocationModel))
        Dim args As String = String.Format("CardTransaction={0}&PaymentSchedule={1}", CardTransaction, PaymentSchedule)
        Return Await GetModelListAsync(Of DLReceipt_CreateInvoiceAllocationModel)("DLReceipt/CreateInvoiceAllocation", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote list query filtered by debtor. Nothing is read from or written to the local SQLite
    ''' table.
    ''' </summary>
    Public Async Function GetDLReceiptModelListByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("Debtor={0}", Debtor)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelListByDebtor", args).ConfigureAwait(False)


    End Function
    ''' <summary>
    ''' Both keys are sent together, so the service receives debtor and invoice as one combined
    ''' filter.
    ''' </summary>
    Public Async Function GetDLReceiptModelListByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid, ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("Debtor={0}&InvoiceTransID={1}", Debtor, InvoiceTransID)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelListByDebtorInvoiceTransID", args).ConfigureAwait(False)


    End Function
    ''' <summary>
    ''' TransNo is formatted as a plain integer in the query string, for example TransNo=42.
    ''' </summary>
    Public Async Function GetDLReceiptModelListByTransNoAsync(ByVal TransNo As Integer) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("TransNo={0}", TransNo)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelListByTransNo", args).ConfigureAwait(False)


    End Function
    ''' <summary>
    ''' Accepts changes on the model only after the service reports success. A failed save leaves
    ''' the model's change state as it was, so a retry sends it again.
    ''' </summary>
    Public Async Function UpdateDLReceiptModelAsync(ByVal DLReceiptModel As DLReceiptModel) As Task(Of ServerReplyContext)

        Dim result = Await UpdateModelAsync(Of DLReceiptModel)("DLReceipt", DLReceiptModel).ConfigureAwait(False)
        If result.Success Then
            DLReceiptModel.AcceptAllChanges()
        End If

        Return result

    End Function
    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. An empty input list returns a
    ''' default reply without calling the service. A list where nothing changed still calls the
    ''' service, with an empty list.
    ''' </summary>
    ''' <summary>
    ''' Saves the receipts (UpdateDLReceiptModelListAsync) and returns them as saved, or the save's error.
    ''' </summary>
    Public Async Function UpdateDLReceiptsReturnDataAsync(ByVal DLReceiptModels As List(Of DLReceiptModel)) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
        ' On success the reply carries the caller's own list instance, whose changed items have
        ' just had their changes accepted, not a copy reloaded from the service.
        Dim Reply As New ServerModelListReplyContext(Of DLReceiptModel)
        Dim Saved = Await UpdateDLReceiptModelListAsync(DLReceiptModels)
        If Saved.Success Then
            Reply.ModelList = DLReceiptModels
        Else
            Reply.SetError("Update Receipts", Saved)
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Items are accepted only when the service call succeeds. Unchanged models in the input are
    ''' neither sent nor touched, and on failure no item's change state is reset.
    ''' </summary>
    Public Async Function UpdateDLReceiptModelListAsync(ByVal DLReceiptModels As List(Of DLReceiptModel)) As Task(Of ServerReplyContext)

        If DLReceiptModels.Count > 0 Then

            ' Or rather than OrElse evaluates both flags for every model. The result is the same,
            ' since both are plain Boolean checks.
            Dim updateItems As List(Of DLReceiptModel) = DLReceiptModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim result = Await UpdateModelListAsync(Of DLReceiptModel)("DLReceipt", updateItems).ConfigureAwait(False)
            If result.Success Then
                For Each item In updateItems
                    item.AcceptAllChanges()
                Next
            End If
            Return result
        End If

        Return New ServerReplyContext()


    End Function
    ''' <summary>
    ''' Passes the sync window, paging values and scoping IDs through unchanged to GetToSyncAsync
    ''' under the DLReceipt route. This method adds no local filtering of its own.
    ''' </summary>
    Public Async Function GetDLReceiptToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DLReceiptModel))

        Return Await GetToSyncAsync(Of DLReceiptModel)("DLReceipt", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Wraps the single model in a list, so single and batch writes share one code path and one
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateDLReceiptToSyncAsync(RecordInSync As Boolean, DLReceiptModel As DLReceiptModel) As Task(Of ServerReplyContext)
        Return Await UpdateDLReceiptListToSyncAsync(RecordInSync, New List(Of DLReceiptModel) From {DLReceiptModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. RecordInSync True marks rows
    ''' as matching the server, with ModifiedDateTime NULL and LastSyncDateTime set to now. False
    ''' marks them as locally changed, with ModifiedDateTime set to now and the model's
    ''' LastSyncDateTime kept.
    ''' </summary>
    Public Async Function UpdateDLReceiptListToSyncAsync(RecordInSync As Boolean, DLReceiptModels As List(Of DLReceiptModel)) As Task(Of ServerReplyContext)
        Dim result = New ServerReplyContext()
        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using Conn = New DatabaseConnection
            ' Every early Return inside this block leaves before Commit. Disposing the uncommitted
            ' transaction rolls it back, so rows already written for earlier models in the list
            ' are not kept.
            Using sTran = Conn.Connection.BeginTransaction(True)


                ' The existence check, update and insert commands are built once and reused for
                ' every model. Each iteration therefore clears their parameters before adding new
                ' ones.
                Dim CheckCommand As SqliteCommand = New SqliteCommand(String.Format("Select [TransID] from {0} where TransID = @TransID", TableName), Conn.Connection, sTran)
                CheckCommand.CommandType = CommandType.Text

                Dim UpdateCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransDate] = @TransDate,[TransValue] = @TransValue,[ReceiptType] = @ReceiptType,[Status] = @Status,[Narrative] = @Narrative,[ChequeNo] = @ChequeNo,[Debtor] = @Debtor,[InvoiceTransID] = @InvoiceTransID,[CardTransaction] = @CardTransaction,[PaySlipNo] = @PaySlipNo,[PaySlipDate] = @PaySlipDate,[AcademicYear] = @AcademicYear,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", Conn.Connection, sTran)
                UpdateCommand.CommandType = CommandType.Text


                ' New rows always start with RecordDeleted 0. The update statement never sets that
                ' column, so an updated row keeps its existing RecordDeleted value.
                Dim InsertCommand As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([TransID],[TransNo],[TransDate],[TransValue],[ReceiptType],[Status],[Narrative],[ChequeNo],[Debtor],[InvoiceTransID],[CardTransaction],[PaySlipNo],[PaySlipDate],[AcademicYear],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@TransValue,@ReceiptType,@Status,@Narrative,@ChequeNo,@Debtor,@InvoiceTransID,@CardTransaction,@PaySlipNo,@PaySlipDate,@AcademicYear,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, sTran)

                InsertCommand.CommandType = CommandType.Text

                Try
                    For Each m In DLReceiptModels
                        Dim bFound = False

                        CheckCommand.Parameters.Clear()
                        ' TransID is bound as GUID text so it compares equal to the text form
                        ' stored by earlier inserts.
                        CheckCommand.Parameters.AddWithValue("@TransID", m.TransID.ToString())
                        Try
                            Using sdr = Await CheckCommand.ExecuteReaderAsync()
                                ' Any returned row counts as found, which chooses the update
                                ' branch. An empty result chooses the insert branch.
                                While sdr.Read
                                    bFound = True
                                End While
                            End Using

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                            Return result
                        End Try

                        If bFound Then
                            UpdateCommand.Parameters.Clear()

                            Try

                                UpdateCommand.Parameters.AddWithValue("@TransID", m.TransID.ToString())
                                UpdateCommand.Parameters.AddWithValue("@TransNo", m.TransNo)
                                ' ToLocalTime treats an Unspecified or Utc TransDate as UTC. For
                                ' example, 10:00 UTC on a machine at UTC+2 is stored as
                                ' "12:00:00.000" in the time part. A value already of kind Local
                                ' is kept as it is.
                                UpdateCommand.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.TransDate.ToLocalTime()))
                                UpdateCommand.Parameters.AddWithValue("@TransValue", m.TransValue)
                                UpdateCommand.Parameters.AddWithValue("@ReceiptType", m.ReceiptType)
                                UpdateCommand.Parameters.AddWithValue("@Status", m.Status)
                                UpdateCommand.Parameters.AddWithValue("@Narrative", m.Narrative)
                                UpdateCommand.Parameters.AddWithValue("@ChequeNo", m.ChequeNo)
                                UpdateCommand.Parameters.AddWithValue("@Debtor", m.Debtor.ToString())
                                UpdateCommand.Parameters.AddWithValue("@InvoiceTransID", m.InvoiceTransID.ToString())
                                ' The three nullable columns go through SetSQLiteNullable, so an
                                ' empty value is written as a database NULL rather than a default.
                                UpdateCommand.Parameters.AddWithValue("@CardTransaction", SetSQLiteNullable(m.CardTransaction, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@PaySlipNo", m.PaySlipNo)
                                UpdateCommand.Parameters.AddWithValue("@PaySlipDate", SetSQLiteNullable(m.PaySlipDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(m.AcademicYear, "Guid"))
                                If RecordInSync Then
                                    ' A NULL ModifiedDateTime means no local edit is pending.
                                    ' Date.Now is local time, written in the same text format as
                                    ' the other dates.
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else

                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' LastSyncDateTime is formatted as it stands, with no
                                    ' ToLocalTime, unlike TransDate above.
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))

                                End If
                                Await UpdateCommand.ExecuteNonQueryAsync()


                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                ' The failing command's details are attached to the error so the
                                ' caller can see the SQL and parameters that failed.
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return result
                            End Try

                        Else
                            Try
                                InsertCommand.Parameters.Clear()

                                ' The insert binds the same values as the update branch, in the
                                ' same text formats, so a row looks the same whichever branch
                                ' wrote it.
                                InsertCommand.Parameters.AddWithValue("@TransID", m.TransID.ToString())
                                InsertCommand.Parameters.AddWithValue("@TransNo", m.TransNo)
                                InsertCommand.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.TransDate.ToLocalTime()))
                                InsertCommand.Parameters.AddWithValue("@TransValue", m.TransValue)
                                InsertCommand.Parameters.AddWithValue("@ReceiptType", m.ReceiptType)
                                InsertCommand.Parameters.AddWithValue("@Status", m.Status)
                                InsertCommand.Parameters.AddWithValue("@Narrative", m.Narrative)
                                InsertCommand.Parameters.AddWithValue("@ChequeNo", m.ChequeNo)
                                InsertCommand.Parameters.AddWithValue("@Debtor", m.Debtor.ToString())
                                InsertCommand.Parameters.AddWithValue("@InvoiceTransID", m.InvoiceTransID.ToString())
                                InsertCommand.Parameters.AddWithValue("@CardTransaction", SetSQLiteNullable(m.CardTransaction, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@PaySlipNo", m.PaySlipNo)
                                InsertCommand.Parameters.AddWithValue("@PaySlipDate", SetSQLiteNullable(m.PaySlipDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@AcademicYear", SetSQLiteNullable(m.AcademicYear, "Guid"))
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))

                                End If
                                Await InsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return result
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return result
                End Try
                ' Reached only when every model was written, so the whole batch is saved together
                ' or not at all.
                sTran.Commit()

            End Using
        End Using

        Return result

    End Function
    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1 instead, so the
    ''' row stays in the table while the lookups here no longer return it.
    ''' </summary>
    Public Async Function DeleteDLReceiptToSyncAsync(RecordInSync As Boolean, TransID As Guid) As Task(Of ServerReplyContext)
        Dim result = New ServerReplyContext()
        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using Conn = New DatabaseConnection
            Using sTran = Conn.Connection.BeginTransaction(True)


                ' The branch chooses physical removal or soft deletion. Both run inside the same
                ' transaction opened above.
                If RecordInSync Then

                    Using DeleteCommand As SqliteCommand = New SqliteCommand(String.Format("Delete from {0} where [TransID] = @TransID", TableName), Conn.Connection, sTran)


                        DeleteCommand.CommandType = CommandType.Text


                        Try
                            DeleteCommand.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)

                        End Try
                    End Using
                Else

                    ' Soft deletion changes only the flag. The other columns, including
                    ' ModifiedDateTime, keep their values.
                    Using ArchiveCommand As SqliteCommand = New SqliteCommand(String.Format("Update {0} Set RecordDeleted = 1 where [TransID] = @TransID", TableName), Conn.Connection, sTran)


                        ArchiveCommand.CommandType = CommandType.Text


                        Try
                            ArchiveCommand.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await ArchiveCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ArchiveCommand)
                        End Try

                    End Using
                End If
                sTran.Commit()

            End Using
        End Using

        Return result

    End Function
    ''' <summary>
    ''' Batch form of DeleteDLReceiptToSyncAsync. It runs one statement for all IDs instead of one
    ''' per ID.
    ''' </summary>
    Public Async Function DeleteDLReceiptListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim result = New ServerReplyContext()
        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Builds the IN list as quoted GUID text joined by commas. For example, two IDs give
        ' "'id1','id2'", with each ID in ToString form, matching how TransID is stored.
        Dim GuidList As String = ""
        For Each Guid In syncTransIDGuids
            ' A comma is added only before the second and later entries, so no separator leads or
            ' trails.
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= String.Concat("'", Guid.ToString, "'")
        Next
        Using Conn = New DatabaseConnection
            Using sTran = Conn.Connection.BeginTransaction(True)


                If RecordInSync Then

                    ' The IDs are part of the SQL text rather than bound parameters, so
                    ' DocumentSQLiteCommand on failure shows the full list.
                    Using DeleteCommand As SqliteCommand = New SqliteCommand(String.Concat("Delete from ", TableName, " where [TransID] In (", GuidList, ")"), Conn.Connection, sTran)


                        DeleteCommand.CommandType = CommandType.Text


                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)

                        End Try
                    End Using
                Else

                    ' Applies the same soft-delete flag as the single-ID version to every listed
                    ' row in one statement.
                    Using ArchiveCommand As SqliteCommand = New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [TransID] In (", GuidList, ")"), Conn.Connection, sTran)


                        ArchiveCommand.CommandType = CommandType.Text


                        Try
                            Await ArchiveCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ArchiveCommand)
                        End Try

                    End Using
                End If
                ' Commits whether or not the statement succeeded. The caller must check
                ' result.Success to know if any rows changed.
                sTran.Commit()

            End Using
        End Using

        Return result

    End Function
    ''' <summary>
    ''' Remote call keyed by the invoice ID. The reply holds the service's reallocation models and
    ''' leaves the local table untouched.
    ''' </summary>
    Public Async Function ReallocateCreditsAsync(ByVal OverpaidInvoiceID As Guid) As Task(Of ServerModelListReplyContext(Of DLReceipt_ReallocateCreditsModel))
        Dim args As String = String.Format("OverpaidInvoiceID={0}", OverpaidInvoiceID)
        Return Await GetModelListAsync(Of DLReceipt_ReallocateCreditsModel)("DLReceipt/ReallocateCredits", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text placed into the WHERE clause. Callers qualify columns with the
    ''' table name, as the Lookup-by methods below do. Rows with RecordDeleted set are always
    ''' excluded.
    ''' </summary>
    Public Async Function DLReceiptLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim result As ServerLKModelListReplyContext(Of LKDLReceiptModel) = New ServerLKModelListReplyContext(Of LKDLReceiptModel)()
        Dim aryResult As List(Of LKDLReceiptModel) = New List(Of LKDLReceiptModel)

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If


        Dim SQL As String = ""

        ' A custom sort order from GetLookupListSortOrder wins. When it is empty, rows are ordered
        ' by TransNo.
        Dim LookupListSortOrder = GetLookupListSortOrder()
        If LookupListSortOrder = "" Then
            LookupListSortOrder = "order by " & TableName & ".TransNo"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter. For example, "a OR b" becomes "where (a OR b) and
            ' tblDLReceipt.RecordDeleted = 0 order by tblDLReceipt.TransNo".
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
        End If

        Using Conn As New DatabaseConnection
            Using cm As New SqliteCommand(SQL, Conn.Connection)

                Try

                    cm.CommandType = CommandType.Text

                    ' Rows are read one at a time into a list. A failure in ReadLookup on any row
                    ' leaves that list unused and returns the error branch instead.
                    Using sdr = Await cm.ExecuteReaderAsync()
                        While sdr.Read
                            aryResult.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' An empty result set still succeeds, with an empty ModelList.
                    result.ModelList = aryResult

                    Return (result)



                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    ' The failed SQL text is attached so a bad predicate or schema mismatch can be
                    ' seen in the error.
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)

                    Return (result)
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the general lookup with a TransID predicate. A missing or soft-deleted receipt gives
    ''' a successful reply whose Model is Nothing, because FirstOrDefault finds no row.
    ''' </summary>
    Public Async Function DLReceiptLookupItemAsync(ByVal TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLReceiptModel))

        Dim result As ServerLKModelReplyContext(Of LKDLReceiptModel) = New ServerLKModelReplyContext(Of LKDLReceiptModel)()
        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' The GUID is quoted as text so it matches the stored ToString form of TransID.
        Dim ilookup = Await DLReceiptLookupAsync(String.Format(TableName & ".TransID = '{0}'", TransID))

        If ilookup.Success Then
            result.Model = ilookup.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied across. No partial model is returned on failure.
            result.SetError(ilookup.ErrorContext)
        End If

        Return (result)

    End Function

    ''' <summary>
    ''' Returns non-deleted receipts for one academic year. A NULL AcademicYear never matches the
    ''' quoted GUID text.
    ''' </summary>
    Public Async Function DLReceiptLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ilookup = Await DLReceiptLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))

        Return ilookup

    End Function

    ''' <summary>
    ''' Filters on the nullable CardTransaction column. Rows where it is NULL are never returned.
    ''' </summary>
    Public Async Function DLReceiptLookupByCardTransactionAsync(ByVal CardTransaction As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ilookup = Await DLReceiptLookupAsync(String.Format("{0}.CardTransaction = '{1}'", TableName, CardTransaction))

        Return ilookup

    End Function

    ''' <summary>
    ''' Same pattern as the other Lookup-by methods: builds a table-qualified equality predicate and
    ''' returns the general lookup's reply unchanged.
    ''' </summary>
    Public Async Function DLReceiptLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ilookup = Await DLReceiptLookupAsync(String.Format("{0}.Debtor = '{1}'", TableName, Debtor))

        Return ilookup

    End Function

    ''' <summary>
    ''' Both conditions are joined with And inside one predicate. The general lookup then wraps the
    ''' pair in parentheses before adding the RecordDeleted filter.
    ''' </summary>
    Public Async Function DLReceiptLookupByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid, ByVal InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ilookup = Await DLReceiptLookupAsync(String.Format("{0}.Debtor = '{1}' And {2}.InvoiceTransID = '{3}'", TableName, Debtor, TableName, InvoiceTransID))

        Return ilookup

    End Function

    ''' <summary>
    ''' The number is placed inside quotes in the predicate, so the comparison is written against
    ''' text in the SQL.
    ''' </summary>
    Public Async Function DLReceiptLookupByTransNoAsync(ByVal TransNo As Integer) As Task(Of ServerLKModelListReplyContext(Of LKDLReceiptModel))

        Dim TableName = "tblDLReceipt"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim ilookup = Await DLReceiptLookupAsync(String.Format(TableName & ".TransNo = '{0}'", TransNo))

        Return ilookup

    End Function
    ''' <summary>
    ''' Sends an empty argument string, since String.Format("") yields "". The service decides which
    ''' payments count as pending.
    ''' </summary>
    Public Async Function SelectPendingPaymentsAsync() As Task(Of ServerModelListReplyContext(Of DLReceipt_SelectPendingPaymentsModel))
        Dim args As String = String.Format("")
        Return Await GetModelListAsync(Of DLReceipt_SelectPendingPaymentsModel)("DLReceipt/SelectPendingPayments", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' With the defaults the query string is "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' Booleans are formatted as True or False.
    ''' </summary>
    Public Async Function GetDLReceiptModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelList", args).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' Uses the plain "DLReceipt" route with a TransID argument and returns one model rather than a
    ''' list.
    ''' </summary>
    Public Async Function GetDLReceiptModelAsync(ByVal TransID As Guid) As Task(Of ServerModelReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("TransID={0}", TransID)
        Return Await GetModelAsync(Of DLReceiptModel)("DLReceipt", args).ConfigureAwait(False)


    End Function

    ''' <summary>
    ''' Remote counterpart of DLReceiptLookupByAcademicYearAsync. It returns full models from the
    ''' service instead of local lookup rows.
    ''' </summary>
    Public Async Function GetDLReceiptModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelListByAcademicYear", args).ConfigureAwait(False)


    End Function
    ''' <summary>
    ''' Remote counterpart of DLReceiptLookupByCardTransactionAsync. The GUID is sent in its default
    ''' text form.
    ''' </summary>
    Public Async Function GetDLReceiptModelListByCardTransactionAsync(ByVal CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))

        Dim args As String = String.Format("CardTransaction={0}", CardTransaction)
        Return Await GetModelListAsync(Of DLReceiptModel)("DLReceipt/GetDLReceiptModelListByCardTransaction", args).ConfigureAwait(False)


    End Function
End Class
