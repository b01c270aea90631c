' Gives access to payment schedule records in two ways. Most methods build a query string and pass
' it, with an endpoint name, to the inherited request helpers, which return reply contexts from
' the server. The rest work on a local SQLite table, tblPaymentSchedule, or
' tblPaymentScheduleMaster when UseMasterDatabase is set; ValidateLocalTable creates it, and the
' sync, delete and lookup methods read and write it. Every lookup goes through
' PaymentScheduleLookupAsync, which adds a filter and sort order to LookupSQL and turns each row
' into a model with ReadLookup. UseMasterDatabase is read again on every call, so changing it
' after construction moves later local calls to the other table.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.ProxyHelper
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Globalization
Imports System.Reflection


''' <summary>
''' Holds no fields of its own; APIKey, UseMasterDatabase, UseUnauthorisedAPIService and
''' DataMgrInstance all come from TortenixBaseProxy and decide where each call goes.
''' </summary>
Public Class PaymentScheduleProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every connection setting at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' VB runs the parameterless base constructor first, so these assignments override its
    ''' defaults; this overload defaults to the unauthorised service.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    'for security reasons we need to be able to switch to the unauthorised API service, when used the DB is switched to the Master DB instance
    'this is because the the unathorised service will respond with specific customer data based on the DB it is attatched to and we dont want that data indirectly leaking out to other customers
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' Unlike the APIKey overload, this one leaves the unauthorised service off unless asked
        ' and does not set APIKey.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the table already existed at the expected version, and False
    ''' either when it had to be built again (Success still True) or when a step failed (Success
    ''' False with ErrorContext). For example, a stored version of 0 with the table present leads to
    ''' a drop and a create, and the reply is Success True with ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim res As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblPaymentSchedule"

        ' The same Master suffix rule is repeated in every local method, so all of them must agree
        ' on which table they use.
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using dbCon As New DatabaseConnection

            ' The version this code expects; raising it makes the next call drop and rebuild the
            ' table, which throws away all local rows.
            Dim objectVersion As Integer = 1
            Dim localRes = LocalDatabase.GetLocalObjectVersionNo(tableName, dbCon.Connection)
            If Not localRes.Success Then
                ' Turns the version lookup failure into a Boolean reply carrying False, so callers
                ' see one reply type.
                res = localRes.AsServerObjectReplyContext(Of Boolean)(False)
                Return res
            End If
            Dim existsRes = LocalDatabase.TableExists(tableName, dbCon.Connection)
            If Not existsRes.Success Then
                Return existsRes
            End If

            ' Rebuilds when the stored version differs or the table is missing, so a missing table
            ' at version 1 is still created.
            If (Not localRes.ReplyObject = objectVersion) OrElse (Not existsRes.ReplyObject) Then

                ' Drops only a table that exists, so the first creation does not fail on a missing
                ' table.
                If existsRes.ReplyObject = True Then
                    Dim dropres = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dbCon.Connection)
                    If Not dropres.Success Then
                        res.Success = False
                        res.ErrorContext = dropres.ErrorContext
                        Return res
                    End If
                End If

                ' Runs the model's create statements in list order; the loop stops at the first
                ' failure, and the statements before it have already run.
                Dim createscript As List(Of String) = Models.PaymentScheduleModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sql In createscript
                    Dim createres = LocalDatabase.ExecuteLocalSQL(sql, dbCon.Connection)
                    If Not createres.Success Then
                        res.Success = False
                        res.ErrorContext = createres.ErrorContext
                        Return res
                    End If
                Next

                ' Tells the caller the table is new and empty, so local data must be loaded again.
                res.ReplyObject = False
            End If

        End Using

        Return res
    End Function
    ''' <summary>
    ''' Maps one reader row to a lookup model. Guid columns are stored as text and parsed; only
    ''' AcademicYearTerm goes through ReadSQLiteNullable. A DBNull in any other column makes its
    ''' CStr, CByte or CBool conversion throw, which the calling lookup catches and reports. It is
    ''' Shared, so it needs no proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKPaymentScheduleModel

        Return New LKPaymentScheduleModel() With {
            .PaymentSchedule = Guid.Parse(CStr(sdr.Item("PaymentSchedule"))),
            .Debtor = Guid.Parse(CStr(sdr.Item("Debtor"))),
            .InvoiceType = CByte(sdr.Item("InvoiceType")),
            .InstallmentOption = CStr(sdr.Item("InstallmentOption")),
            .Status = CStr(sdr.Item("Status")),
            .AcademicYear = Guid.Parse(CStr(sdr.Item("AcademicYear"))),
            .AcademicYearTerm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("AcademicYearTerm"), "Guid"),
            .CardAttached = CBool(sdr.Item("CardAttached")),
            .CustomerRef = CStr(sdr.Item("CustomerRef")),
            .CardTransRef = CStr(sdr.Item("CardTransRef")),
            .Last4Digits = CStr(sdr.Item("Last4Digits")),
            .CardType = CStr(sdr.Item("CardType")),
            .Expires = CStr(sdr.Item("Expires"))
            }
    End Function
    ''' <summary>
    ''' Returns an unfiltered select with no trailing space; PaymentScheduleLookupAsync adds its
    ''' where and order clauses after it, each starting with a space.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim tableName As String = "tblPaymentSchedule"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Return "Select * from " & tableName & ""

    End Function



    ''' <summary>
    ''' The Guid goes into the query in its default hyphenated form, which needs no URL escaping.
    ''' </summary>
    Public Async Function ConvertTermlyToMonthlyAsync(ByVal PaymentSchedule As Guid) As Task(Of ServerModelListReplyContext(Of PaymentSchedule_ConvertTermlyToMonthlyModel))
        Dim querystring As String = String.Format("PaymentSchedule={0}", PaymentSchedule)

        Return Await MyBase.GetModelListAsync(Of PaymentSchedule_ConvertTermlyToMonthlyModel)("PaymentSchedule/ConvertTermlyToMonthly", querystring).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server-side list filtered by term; nothing is read from or written to the local table.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelListByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("AcademicYearTerm={0}", AcademicYearTerm)

        Return Await MyBase.GetModelListAsync(Of PaymentScheduleModel)("PaymentSchedule/GetPaymentScheduleModelListByAcademicYearTerm", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side list filtered by debtor, built the same way as the term query.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelListByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("Debtor={0}", Debtor)

        Return Await MyBase.GetModelListAsync(Of PaymentScheduleModel)("PaymentSchedule/GetPaymentScheduleModelListByDebtor", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Each string is URL-escaped and Nothing is sent as an empty value; the Guid and Byte are
    ''' formatted directly because their text has no reserved characters.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelListByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(ByVal Status As String, ByVal InvoiceType As Byte, ByVal CardTransRef As String, ByVal Debtor As Guid, ByVal CustomerRef As String, ByVal Last4Digits As String) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("Status={0}&InvoiceType={1}&CardTransRef={2}&Debtor={3}&CustomerRef={4}&Last4Digits={5}", Uri.EscapeDataString(If(Status, "")), InvoiceType, Uri.EscapeDataString(If(CardTransRef, "")), Debtor, Uri.EscapeDataString(If(CustomerRef, "")), Uri.EscapeDataString(If(Last4Digits, "")))

        Return Await MyBase.GetModelListAsync(Of PaymentScheduleModel)("PaymentSchedule/GetPaymentScheduleModelListByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4Digits", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Accepts changes only when the server confirms them, so after a failed update the model still
    ''' counts as modified and can be sent again.
    ''' </summary>
    Public Async Function UpdatePaymentScheduleModelAsync(ByVal PaymentScheduleModel As PaymentScheduleModel) As Task(Of ServerReplyContext)

        Dim res = Await MyBase.UpdateModelAsync(Of PaymentScheduleModel)("PaymentSchedule", PaymentScheduleModel).ConfigureAwait(False)
        If res.Success Then
            PaymentScheduleModel.AcceptAllChanges()
        End If

        Return res

    End Function


    ''' <summary>
    ''' An empty list returns a new reply without calling the server. Otherwise only added, modified
    ''' or deleted models are sent, and only those get AcceptAllChanges on success; unchanged models
    ''' are not touched. If none are changed, the server is still called with an empty list.
    ''' </summary>
    Public Async Function UpdatePaymentScheduleModelListAsync(ByVal PaymentScheduleModels As List(Of PaymentScheduleModel)) As Task(Of ServerReplyContext)

        If PaymentScheduleModels.Count > 0 Then

            Dim modelList As List(Of PaymentScheduleModel) = PaymentScheduleModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim res = Await MyBase.UpdateModelListAsync(Of PaymentScheduleModel)("PaymentSchedule", modelList).ConfigureAwait(False)
            If res.Success Then
                For Each model In modelList
                    model.AcceptAllChanges()
                Next
            End If

            Return res
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Passes paging, customer, owner and split mode to the base sync fetch, which pulls server
    ''' records changed since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetPaymentScheduleToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PaymentScheduleModel))

        Return Await MyBase.GetToSyncAsync(Of PaymentScheduleModel)("PaymentSchedule", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the one model in a list so it goes through the same transactional upsert as a batch.
    ''' </summary>
    Public Async Function UpdatePaymentScheduleToSyncAsync(ByVal RecordInSync As Boolean, ByVal PaymentScheduleModel As PaymentScheduleModel) As Task(Of ServerReplyContext)

        Return Await UpdatePaymentScheduleListToSyncAsync(RecordInSync, New List(Of PaymentScheduleModel) From {PaymentScheduleModel})

    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each model it checks
    ''' whether the key exists, then updates or inserts. Any failure returns before Commit, and
    ''' disposing an uncommitted SQLite transaction rolls back, so a batch is stored whole or not at
    ''' all.
    ''' </summary>
    Public Async Function UpdatePaymentScheduleListToSyncAsync(ByVal RecordInSync As Boolean, ByVal PaymentScheduleModels As List(Of PaymentScheduleModel)) As Task(Of ServerReplyContext)

        Dim res As New ServerReplyContext

        Dim checkPaymentScheduleSql As SqliteCommand
        Dim updatePaymentScheduleSql As SqliteCommand
        Dim insertPaymentScheduleSql As SqliteCommand

        Dim paymentScheduleExists As Boolean

        Dim tableName As String = "tblPaymentSchedule"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using dbCon As New DatabaseConnection

            Using transaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)

                Try

                    ' The three commands are built once and reused for every model; their
                    ' parameters are cleared each time round so values from the previous model
                    ' never carry over.
                    checkPaymentScheduleSql = New SqliteCommand("Select [PaymentSchedule] from " & tableName & " where PaymentSchedule = @PaymentSchedule", dbCon.Connection, transaction)
                    checkPaymentScheduleSql.CommandType = CommandType.Text

                    updatePaymentScheduleSql = New SqliteCommand("Update " & tableName & " Set [PaymentSchedule] = @PaymentSchedule,[Debtor] = @Debtor,[InvoiceType] = @InvoiceType,[InstallmentOption] = @InstallmentOption,[Status] = @Status,[AcademicYear] = @AcademicYear,[AcademicYearTerm] = @AcademicYearTerm,[CardAttached] = @CardAttached,[CustomerRef] = @CustomerRef,[CardTransRef] = @CardTransRef,[Last4Digits] = @Last4Digits,[CardType] = @CardType,[Expires] = @Expires,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PaymentSchedule]= @PaymentSchedule", dbCon.Connection, transaction)
                    updatePaymentScheduleSql.CommandType = CommandType.Text

                    insertPaymentScheduleSql = New SqliteCommand("Insert into " & tableName & "([PaymentSchedule],[Debtor],[InvoiceType],[InstallmentOption],[Status],[AcademicYear],[AcademicYearTerm],[CardAttached],[CustomerRef],[CardTransRef],[Last4Digits],[CardType],[Expires],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PaymentSchedule,@Debtor,@InvoiceType,@InstallmentOption,@Status,@AcademicYear,@AcademicYearTerm,@CardAttached,@CustomerRef,@CardTransRef,@Last4Digits,@CardType,@Expires,@ModifiedDateTime,@LastSyncDateTime,0)", dbCon.Connection, transaction)
                    insertPaymentScheduleSql.CommandType = CommandType.Text

                    Dim paymentSchedule As PaymentScheduleModel

                    For Each paymentSchedule In PaymentScheduleModels

                        ' Reset for each model; without it, one existing row would make every
                        ' later model take the update path.
                        paymentScheduleExists = False

                        checkPaymentScheduleSql.Parameters.Clear()
                        ' The key is bound as Guid text, the same form the insert writes, so the
                        ' comparison matches stored rows.
                        checkPaymentScheduleSql.Parameters.AddWithValue("@PaymentSchedule", paymentSchedule.PaymentSchedule.ToString)

                        Try

                            Using sdr As SqliteDataReader = Await checkPaymentScheduleSql.ExecuteReaderAsync()

                                ' The reader is only drained; any returned row means the key
                                ' exists.
                                While (sdr.Read)
                                    paymentScheduleExists = True
                                End While

                            End Using

                        Catch ex As Exception
                            res.Success = False
                            ' Records the exception and the command with its parameters, and
                            ' returns before Commit.
                            res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkPaymentScheduleSql)
                            Return res
                        End Try

                        If paymentScheduleExists Then

                            updatePaymentScheduleSql.Parameters.Clear()

                            Try

                                updatePaymentScheduleSql.Parameters.AddWithValue("@PaymentSchedule", paymentSchedule.PaymentSchedule.ToString)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@Debtor", paymentSchedule.Debtor.ToString)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@InvoiceType", paymentSchedule.InvoiceType)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@InstallmentOption", paymentSchedule.InstallmentOption)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@Status", paymentSchedule.Status)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@AcademicYear", paymentSchedule.AcademicYear.ToString)
                                ' A missing term is turned into a database null by
                                ' SetSQLiteNullable instead of the text of an empty value.
                                updatePaymentScheduleSql.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(paymentSchedule.AcademicYearTerm, "Guid"))
                                updatePaymentScheduleSql.Parameters.AddWithValue("@CardAttached", paymentSchedule.CardAttached)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@CustomerRef", paymentSchedule.CustomerRef)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@CardTransRef", paymentSchedule.CardTransRef)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@Last4Digits", paymentSchedule.Last4Digits)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@CardType", paymentSchedule.CardType)
                                updatePaymentScheduleSql.Parameters.AddWithValue("@Expires", paymentSchedule.Expires)

                                ' RecordInSync True means the row now matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with
                                ' the local time. False marks a local edit: ModifiedDateTime gets
                                ' the local time and the model's own LastSyncDateTime is kept, so
                                ' the row is still seen as changed since its last sync.
                                If RecordInSync Then
                                    updatePaymentScheduleSql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updatePaymentScheduleSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updatePaymentScheduleSql.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    updatePaymentScheduleSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", paymentSchedule.LastSyncDateTime))
                                End If

                                ' The update writes every column except RecordDeleted, so a row
                                ' already flagged as deleted stays flagged after this update.
                                Await updatePaymentScheduleSql.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updatePaymentScheduleSql)
                                Return res
                            End Try
                        Else


                            Try
                                ' The insert always writes RecordDeleted 0, so a new row shows up
                                ' in lookups straight away.
                                insertPaymentScheduleSql.Parameters.Clear()
                                insertPaymentScheduleSql.Parameters.AddWithValue("@PaymentSchedule", paymentSchedule.PaymentSchedule.ToString)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@Debtor", paymentSchedule.Debtor.ToString)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@InvoiceType", paymentSchedule.InvoiceType)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@InstallmentOption", paymentSchedule.InstallmentOption)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@Status", paymentSchedule.Status)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@AcademicYear", paymentSchedule.AcademicYear.ToString)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@AcademicYearTerm", CoreFunctions.SetSQLiteNullable(paymentSchedule.AcademicYearTerm, "Guid"))
                                insertPaymentScheduleSql.Parameters.AddWithValue("@CardAttached", paymentSchedule.CardAttached)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@CustomerRef", paymentSchedule.CustomerRef)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@CardTransRef", paymentSchedule.CardTransRef)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@Last4Digits", paymentSchedule.Last4Digits)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@CardType", paymentSchedule.CardType)
                                insertPaymentScheduleSql.Parameters.AddWithValue("@Expires", paymentSchedule.Expires)

                                If RecordInSync Then
                                    insertPaymentScheduleSql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertPaymentScheduleSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertPaymentScheduleSql.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertPaymentScheduleSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", paymentSchedule.LastSyncDateTime))
                                End If

                                Await insertPaymentScheduleSql.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertPaymentScheduleSql)
                                Return res
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as building a
                    ' command, and reports the connection string instead of a command.
                    res.Success = False
                    res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = "Connection String : " & dbCon.Connection.ConnectionString
                    Return res
                End Try

                ' Reached only when every model was written, which makes the whole batch permanent
                ' in one step.
                transaction.Commit()

            End Using

        End Using

        Return res

    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed for good. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so lookups hide it but the row stays in the table. A key that matches no
    ''' row changes nothing and leaves the reply successful.
    ''' </summary>
    Public Async Function DeletePaymentScheduleToSyncAsync(ByVal RecordInSync As Boolean, ByVal PaymentSchedule As Guid) As Task(Of ServerReplyContext)

        Dim res As New ServerReplyContext

        Dim tableName As String = "tblPaymentSchedule"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using dbCon As New DatabaseConnection

            Using transaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' The key is bound as Guid text so it matches the form the upsert stored.
                    Using deleteSQL As New SqliteCommand("Delete from " & tableName & " where [PaymentSchedule] = @PaymentSchedule", dbCon.Connection, transaction)
                        deleteSQL.CommandType = CommandType.Text
                        Try
                            deleteSQL.Parameters.AddWithValue("@PaymentSchedule", PaymentSchedule.ToString)
                            Await deleteSQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
                        End Try
                    End Using
                Else
                    ' A soft delete touches only the flag; ModifiedDateTime and LastSyncDateTime
                    ' keep their values.
                    Using updateDeletedSql As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [PaymentSchedule] = @PaymentSchedule", dbCon.Connection, transaction)
                        updateDeletedSql.CommandType = CommandType.Text
                        Try
                            updateDeletedSql.Parameters.AddWithValue("@PaymentSchedule", PaymentSchedule.ToString)
                            Await updateDeletedSql.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateDeletedSql)
                        End Try
                    End Using
                End If

                transaction.Commit()

            End Using

        End Using

        Return res

    End Function

    ''' <summary>
    ''' Server call keyed by invoice transaction id; the result type is a projection model, not
    ''' PaymentScheduleModel.
    ''' </summary>
    Public Async Function SelectByInvoicePropertiesAsync(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectByInvoicePropertiesModel))
        Dim querystring As String = String.Format("InvoiceTransID={0}", InvoiceTransID)

        Return Await MyBase.GetModelListAsync(Of PaymentSchedule_SelectByInvoicePropertiesModel)("PaymentSchedule/SelectByInvoiceProperties", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same two modes as the single delete, applied to a whole set of keys in one statement.
    ''' </summary>
    Public Async Function DeletePaymentScheduleListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPaymentScheduleGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim res As New ServerReplyContext

        Dim tableName As String = "tblPaymentSchedule"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        ' Builds a quoted, comma-separated IN list; for two keys the result is 'g1','g2'. Guid
        ' text holds only hex digits and hyphens, so single quotes are enough without parameters.
        Dim guidlist As String = ""
        For Each g As Guid In syncPaymentScheduleGuids
            If guidlist <> "" Then guidlist &= ","
            guidlist &= "'" & g.ToString & "'"
        Next

        Using dbCon As New DatabaseConnection

            Using transaction As SqliteTransaction = dbCon.Connection.BeginTransaction(True)

                ' Both branches run one statement for the whole list inside the transaction.
                If RecordInSync Then
                    Using deleteSQL As New SqliteCommand("Delete from " & tableName & " where [PaymentSchedule] In (" & guidlist & ")", dbCon.Connection, transaction)
                        deleteSQL.CommandType = CommandType.Text
                        Try
                            Await deleteSQL.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
                        End Try
                    End Using
                Else
                    Using updateDeletedSql As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [PaymentSchedule] In (" & guidlist & ")", dbCon.Connection, transaction)
                        updateDeletedSql.CommandType = CommandType.Text
                        Try
                            Await updateDeletedSql.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateDeletedSql)
                        End Try
                    End Using
                End If

                transaction.Commit()

            End Using

        End Using

        Return res

    End Function

    ''' <summary>
    ''' Predicate is inserted as raw SQL text, so callers must qualify columns with the table name
    ''' and quote and escape values themselves, as the wrapper methods below do. It is wrapped in
    ''' parentheses so that an OR inside it cannot get around the RecordDeleted filter. With no
    ''' predicate, no custom sort and no master table, the query is: Select * from
    ''' tblPaymentSchedule where tblPaymentSchedule.RecordDeleted = 0 order by
    ''' tblPaymentSchedule.Debtor.
    ''' </summary>
    Public Async Function PaymentScheduleLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPaymentScheduleModel))

        Dim res As New ServerLKModelListReplyContext(Of LKPaymentScheduleModel)
        Dim lst As New List(Of LKPaymentScheduleModel)

        Dim tableName As String = "tblPaymentSchedule"
        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Dim sqlString As String = ""

        ' A sort order from the base class replaces the default order by Debtor; it must be a full
        ' order by clause, because it is appended as is.
        Dim sortOrder As String = Me.GetLookupListSortOrder
        If sortOrder = "" Then sortOrder = "order by " & tableName & ".Debtor"

        sqlString = Me.LookupSQL

        If Predicate = "" Then
            sqlString = sqlString & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            sqlString = sqlString & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If

        Using dbCon As New DatabaseConnection

            Using com As New SqliteCommand(sqlString, dbCon.Connection)

                Try

                    ' No transaction here, since the lookup only reads.
                    com.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await com.ExecuteReaderAsync()
                        While (sdr.Read)
                            ' Any row that fails to map throws here and drops the whole list,
                            ' because the catch below returns without a ModelList.
                            lst.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' Both the success and failure paths return inside the Using blocks, so the
                    ' function never falls through to its end.
                    res.ModelList = lst
                    Return res

                Catch ex As Exception

                    res.Success = False
                    res.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(com)

                    Return res

                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the first matching row, or Nothing with Success still True when no visible row has
    ''' that key; soft-deleted rows count as not found.
    ''' </summary>
    Public Async Function PaymentScheduleLookupItemAsync(ByVal PaymentSchedule As Guid) As Task(Of ServerLKModelReplyContext(Of LKPaymentScheduleModel))

        Dim res As New ServerLKModelReplyContext(Of LKPaymentScheduleModel)

        Dim tableName As String
        If Me.UseMasterDatabase Then
            tableName = "tblPaymentScheduleMaster"
        Else
            tableName = "tblPaymentSchedule"
        End If

        ' The column is qualified with the same table name LookupSQL uses, and the Guid is quoted
        ' to match how keys are stored as text.
        Dim lres = Await Me.PaymentScheduleLookupAsync(String.Format(tableName & ".PaymentSchedule = '{0}'", PaymentSchedule))

        If lres.Success Then
            res.Model = lres.ModelList.FirstOrDefault
        Else
            ' Copies the lookup's error into this single-model reply.
            res.SetError(lres.ErrorContext, "")
        End If

        Return res

    End Function

    ''' <summary>
    ''' Filters through the shared lookup, so soft-deleted rows are left out and the usual sort
    ''' order applies.
    ''' </summary>
    Public Async Function PaymentScheduleLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPaymentScheduleModel))

        Dim tableName As String
        If Me.UseMasterDatabase Then
            tableName = "tblPaymentScheduleMaster"
        Else
            tableName = "tblPaymentSchedule"
        End If

        Return Await Me.PaymentScheduleLookupAsync(String.Format("{0}.AcademicYear = '{1}'", tableName, AcademicYear))

    End Function

    ''' <summary>
    ''' A term that is null in the table never equals the quoted Guid, so rows with no term are
    ''' never returned here.
    ''' </summary>
    Public Async Function PaymentScheduleLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPaymentScheduleModel))

        Dim tableName As String
        If Me.UseMasterDatabase Then
            tableName = "tblPaymentScheduleMaster"
        Else
            tableName = "tblPaymentSchedule"
        End If

        Return Await Me.PaymentScheduleLookupAsync(String.Format("{0}.AcademicYearTerm = '{1}'", tableName, AcademicYearTerm))

    End Function

    ''' <summary>
    ''' Debtor Guid quoted as text, matching how the upsert stores it.
    ''' </summary>
    Public Async Function PaymentScheduleLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPaymentScheduleModel))

        Dim tableName As String
        If Me.UseMasterDatabase Then
            tableName = "tblPaymentScheduleMaster"
        Else
            tableName = "tblPaymentSchedule"
        End If

        Return Await Me.PaymentScheduleLookupAsync(String.Format("{0}.Debtor = '{1}'", tableName, Debtor))

    End Function

    ''' <summary>
    ''' All six conditions must match. Single quotes in string values are doubled so they stay
    ''' inside their literals; InvoiceType is also written as a quoted literal.
    ''' </summary>
    Public Async Function PaymentScheduleLookupByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(ByVal Status As String, ByVal InvoiceType As Byte, ByVal CardTransRef As String, ByVal Debtor As Guid, ByVal CustomerRef As String, ByVal Last4Digits As String) As Task(Of ServerLKModelListReplyContext(Of LKPaymentScheduleModel))

        Dim tableName As String
        If Me.UseMasterDatabase Then
            tableName = "tblPaymentScheduleMaster"
        Else
            tableName = "tblPaymentSchedule"
        End If

        Return Await Me.PaymentScheduleLookupAsync(String.Format(tableName & ".Status = '{0}' And " & tableName & ".InvoiceType = '{1}' And " & tableName & ".CardTransRef = '{2}' And " & tableName & ".Debtor = '{3}' And " & tableName & ".CustomerRef = '{4}' And " & tableName & ".Last4Digits = '{5}'", Replace(Status, "'", "''"), InvoiceType, Replace(CardTransRef, "'", "''"), Debtor, Replace(CustomerRef, "'", "''"), Replace(Last4Digits, "'", "''")))

    End Function

    ''' <summary>
    ''' DataMgrInstance is formatted with en-GB culture, and the summary model is sent as the POST
    ''' body.
    ''' </summary>
    Public Async Function ProcessPaymentSchedulesAsync(ByVal CustomerSummaryModel As CustomerSummaryModel) As Task(Of ServerReplyContext)
        Dim querystring As String = String.Format(New CultureInfo("en-GB"), "DataMgrInstance={0}", DataMgrInstance)

        Return Await MyBase.PostModelAsync(Of CustomerSummaryModel)("PaymentSchedule/ProcessPaymentSchedules", querystring, CustomerSummaryModel)
    End Function

    ''' <summary>
    ''' DueDate is converted to UTC and written as ISO text with a Z suffix; a Date of unspecified
    ''' kind is treated as local time by ToUniversalTime. MarkAsProcessing is sent as True or False.
    ''' </summary>
    Public Async Function SelectDuePaymentsAsync(ByVal DueDate As Date, ByVal MarkAsProcessing As Boolean) As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectDuePaymentsModel))
        Dim querystring As String = String.Format("DueDate={0}&MarkAsProcessing={1}", DueDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), MarkAsProcessing)

        Return Await MyBase.GetModelListAsync(Of PaymentSchedule_SelectDuePaymentsModel)("PaymentSchedule/SelectDuePayments", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Guids use their default text, free-text values are URL-escaped with Nothing sent as empty,
    ''' and OrgTransDate is sent as UTC ISO text. The customer model goes in the body and the reply
    ''' holds the resulting card transaction.
    ''' </summary>
    Public Async Function ProcessRefundAsync(ByVal Debtor As Guid, ByVal ZendevioID As Guid, ByVal InvoiceTransID As Guid, ByVal CardTransRef As String, ByVal RefundAmount As Decimal, ByVal Narrative As String, ByVal ParentCardTransaction As Guid, ByVal OrgTransDate As DateTime, ByVal CustomerModel As CustomerModel) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        Dim querystring As String = String.Format("DataMgrInstance={0}&Debtor={1}&ZendevioID={2}&InvoiceTransID={3}&CardTransRef={4}&RefundAmount={5}&Narrative={6}&ParentCardTransaction={7}&OrgTransDate={8}", DataMgrInstance, Debtor.ToString, ZendevioID.ToString, InvoiceTransID.ToString, Uri.EscapeDataString(If(CardTransRef, "")), RefundAmount, Uri.EscapeDataString(If(Narrative, "")), ParentCardTransaction.ToString, OrgTransDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        Return Await MyBase.PostAndGetModelAsync(Of CustomerModel, CardTransactionModel)("PaymentSchedule/ProcessRefund", querystring, CustomerModel)
    End Function

    ''' <summary>
    ''' Posts the customer model with the escaped transaction reference and returns the card
    ''' transaction the server reports for it.
    ''' </summary>
    Public Async Function ValidateTransactionAsync(ByVal CardTransRef As String, ByVal CustomerModel As CustomerModel) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        Dim querystring As String = String.Format("DataMgrInstance={0}&CardTransRef={1}&DataMgrInstance={2}", DataMgrInstance, Uri.EscapeDataString(If(CardTransRef, "")), DataMgrInstance)

        Return Await MyBase.PostAndGetModelAsync(Of CustomerModel, CardTransactionModel)("PaymentSchedule/ValidateTransaction", querystring, CustomerModel)
    End Function

    ''' <summary>
    ''' Only DataMgrInstance goes in the query string; everything else is in the posted customer
    ''' model.
    ''' </summary>
    Public Async Function ProcessCardTransactionNotificationsAsync(ByVal CustomerModel As CustomerModel) As Task(Of ServerReplyContext)
        Dim querystring As String = String.Format("DataMgrInstance={0}", DataMgrInstance)

        Return Await MyBase.PostModelAsync(Of CustomerModel)("PaymentSchedule/ProcessCardTransactionNotifications", querystring, CustomerModel)
    End Function

    ''' <summary>
    ''' Sends an empty query string; the endpoint takes no parameters.
    ''' </summary>
    Public Async Function SelectNotificationsAsync() As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectNotificationsModel))
        Dim querystring As String = String.Format("")

        Return Await MyBase.GetModelListAsync(Of PaymentSchedule_SelectNotificationsModel)("PaymentSchedule/SelectNotifications", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Pages through the server list; the defaults fetch up to 10000 rows from offset 0 without
    ''' archived records, and IncludeArchive is sent as True or False.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await MyBase.GetModelListAsync(Of PaymentScheduleModel)("PaymentSchedule/GetPaymentScheduleModelList", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the base PaymentSchedule route with only the key in the query, and returns one model
    ''' instead of a list.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelAsync(ByVal PaymentSchedule As Guid) As Task(Of ServerModelReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("PaymentSchedule={0}", PaymentSchedule)

        Return Await MyBase.GetModelAsync(Of PaymentScheduleModel)("PaymentSchedule", querystring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side list filtered by academic year; unlike PaymentScheduleLookupByAcademicYearAsync,
    ''' it does not read the local table.
    ''' </summary>
    Public Async Function GetPaymentScheduleModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim querystring As String = String.Format("AcademicYear={0}", AcademicYear)

        Return Await MyBase.GetModelListAsync(Of PaymentScheduleModel)("PaymentSchedule/GetPaymentScheduleModelListByAcademicYear", querystring).ConfigureAwait(False)
    End Function

End Class
