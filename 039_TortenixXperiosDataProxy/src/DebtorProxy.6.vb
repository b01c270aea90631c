' Writes a batch of debtor models into the local SQLite debtor table, updating the row when the
' debtor already exists and inserting a new row when it does not. UpdateDebtorListToSyncAsync
' opens one connection and one transaction, and prepares a select, an update and an insert command
' once. It then rebinds those commands' parameters for each model, in list order. The RecordInSync
' flag decides which of the two timestamp columns gets the current time and which gets a null or
' the model's own value. Any failure fills the shared ServerReplyContext with error details and
' returns at once, so only a batch in which every statement succeeded is committed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region "Asynchrous Methods"
#Region "Select Methods"
#End Region
#Region "Insert Methods"
#End Region
#Region "Update Methods"
    ''' <summary>
    ''' Returns the reply that the caller inspects. Success is only ever set to False here, so after
    ''' a full run the reply comes back exactly as it was constructed. RecordInSync True marks the
    ''' written rows as synchronised now, and False marks them as locally modified now. An empty
    ''' list runs no statements, commits an empty transaction and returns the reply unchanged.
    ''' </summary>
    Public Async Function UpdateDebtorListToSyncAsync(ByVal RecordInSync As Boolean, ByVal DebtorModels As List(Of DebtorModel)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblDebtor"
        ' UseMasterDatabase comes from the base proxy and switches all three statements to
        ' tblDebtorMaster. The table name is concatenated into the SQL, while every value goes
        ' through parameters.
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using DC As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken at the first read or write rather than at once. All three
            ' commands are bound to this transaction, so their writes are committed together after
            ' the loop.
            Using TR = DC.Connection.BeginTransaction(True)
                ' Existence probe: only whether a row comes back matters, and the selected column
                ' is never read.
                Dim SQLText As String = "Select [Debtor] from " & TableName & " where Debtor = @Debtor"
                Dim DebtortExistsCommand As New SqliteCommand(SQLText, DC.Connection, TR)
                DebtortExistsCommand.CommandType = CommandType.Text

                ' Overwrites every column from the model except RecordDeleted, which keeps its
                ' stored value. [Debtor] is set to the same value it is matched on, so the key
                ' never changes.
                SQLText = "Update " & TableName & " Set [Debtor] = @Debtor,[AccountNo] = @AccountNo,[DebtorStatus] = @DebtorStatus,[DebtAllowanceDate] = @DebtAllowanceDate,[DebtAllowanceNotes] = @DebtAllowanceNotes,[DDStartDate] = @DDStartDate,[DDSortCode] = @DDSortCode,[DDAccountNo] = @DDAccountNo,[DDAccountName] = @DDAccountName,[DDAmount] = @DDAmount,[DDRef] = @DDRef,[DDNextPaymentDate] = @DDNextPaymentDate,[DDSubmittedAmount] = @DDSubmittedAmount,[DDSubmittedDate] = @DDSubmittedDate,[GiftAidAgreementDate] = @GiftAidAgreementDate,[LastPaymentReminder] = @LastPaymentReminder,[OutstandingBalance] = @OutstandingBalance,[ScheduledPayments] = @ScheduledPayments,[LastInvoiceDate] = @LastInvoiceDate,[LastPaymentDate] = @LastPaymentDate,[LastCardPaymentStatus] = @LastCardPaymentStatus,[InstallmentOption] = @InstallmentOption,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Debtor]= @Debtor"
                Dim UpdateDebtorCommand As New SqliteCommand(SQLText, DC.Connection, TR)
                UpdateDebtorCommand.CommandType = CommandType.Text

                ' Uses the same 25 parameters as the update plus a literal 0 for RecordDeleted, so
                ' new rows always start with that column at 0.
                SQLText = "Insert into " & TableName & "([Debtor],[AccountNo],[DebtorStatus],[DebtAllowanceDate],[DebtAllowanceNotes],[DDStartDate],[DDSortCode],[DDAccountNo],[DDAccountName],[DDAmount],[DDRef],[DDNextPaymentDate],[DDSubmittedAmount],[DDSubmittedDate],[GiftAidAgreementDate],[LastPaymentReminder],[OutstandingBalance],[ScheduledPayments],[LastInvoiceDate],[LastPaymentDate],[LastCardPaymentStatus],[InstallmentOption],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Debtor,@AccountNo,@DebtorStatus,@DebtAllowanceDate,@DebtAllowanceNotes,@DDStartDate,@DDSortCode,@DDAccountNo,@DDAccountName,@DDAmount,@DDRef,@DDNextPaymentDate,@DDSubmittedAmount,@DDSubmittedDate,@GiftAidAgreementDate,@LastPaymentReminder,@OutstandingBalance,@ScheduledPayments,@LastInvoiceDate,@LastPaymentDate,@LastCardPaymentStatus,@InstallmentOption,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
                Dim InsertDebtorCommand As New SqliteCommand(SQLText, DC.Connection, TR)
                InsertDebtorCommand.CommandType = CommandType.Text

                Try
                    ' The select, update and insert paths Return from inside the Using blocks
                    ' without committing, so disposal rolls the whole batch back.
                    For Each DebtorModel In DebtorModels
                        ' blnInsert is reset for each model. It becomes True when the probe finds
                        ' a row, and True selects the update branch while False selects the insert
                        ' branch.
                        Dim blnInsert As Boolean = False
                        With DebtorModel
                            ' The three command objects are shared across iterations, so each one
                            ' is cleared before rebinding to avoid stacking a second set of
                            ' parameters on it.
                            DebtortExistsCommand.Parameters.Clear()
                            DebtortExistsCommand.Parameters.AddWithValue("@Debtor", .Debtor.ToString)
                            Try
                                ' Reading any row sets the flag, so one or more matching rows
                                ' count as existing. The reader is disposed before the update or
                                ' insert runs on the same connection.
                                Using dr As SqliteDataReader = Await DebtortExistsCommand.ExecuteReaderAsync()
                                    While dr.Read()
                                        blnInsert = True
                                    End While
                                End Using
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DebtortExistsCommand)
                                Return ReplyContext
                            End Try

                            If blnInsert = True Then
                                UpdateDebtorCommand.Parameters.Clear()
                                Try
                                    ' The key is bound as text here, in the probe and in the
                                    ' insert, so the same string form of Debtor is used both for
                                    ' matching and for storing.
                                    UpdateDebtorCommand.Parameters.AddWithValue("@Debtor", .Debtor.ToString)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@AccountNo", .AccountNo)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DebtorStatus", .DebtorStatus)
                                    ' Each date field goes through CoreFunctions.SetSQLiteNullable
                                    ' with the "DateTime" tag before binding, while the remaining
                                    ' fields are bound as the model holds them.
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DebtAllowanceDate", CoreFunctions.SetSQLiteNullable(.DebtAllowanceDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DebtAllowanceNotes", .DebtAllowanceNotes)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDStartDate", CoreFunctions.SetSQLiteNullable(.DDStartDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDSortCode", .DDSortCode)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDAccountNo", .DDAccountNo)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDAccountName", .DDAccountName)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDAmount", .DDAmount)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDRef", .DDRef)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDNextPaymentDate", CoreFunctions.SetSQLiteNullable(.DDNextPaymentDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDSubmittedAmount", .DDSubmittedAmount)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@DDSubmittedDate", CoreFunctions.SetSQLiteNullable(.DDSubmittedDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@GiftAidAgreementDate", CoreFunctions.SetSQLiteNullable(.GiftAidAgreementDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@LastPaymentReminder", CoreFunctions.SetSQLiteNullable(.LastPaymentReminder, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@OutstandingBalance", .OutstandingBalance)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@ScheduledPayments", .ScheduledPayments)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@LastInvoiceDate", CoreFunctions.SetSQLiteNullable(.LastInvoiceDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@LastPaymentDate", CoreFunctions.SetSQLiteNullable(.LastPaymentDate, "DateTime"))
                                    UpdateDebtorCommand.Parameters.AddWithValue("@LastCardPaymentStatus", .LastCardPaymentStatus)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@InstallmentOption", .InstallmentOption)
                                    UpdateDebtorCommand.Parameters.AddWithValue("@Archive", .Archive)
                                    ' In-sync rows get a null ModifiedDateTime and the current
                                    ' local time as LastSyncDateTime. Otherwise ModifiedDateTime
                                    ' gets the current time and LastSyncDateTime gets whatever
                                    ' sync time the model carried.
                                    If RecordInSync = True Then
                                        UpdateDebtorCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        ' The format yields fixed-width text, so timestamps
                                        ' compare correctly as strings. For example, a time of
                                        ' 9:05:07 and 42 milliseconds renders its time part as
                                        ' 09:05:07.042. DateTime.Now is local time and carries no
                                        ' offset.
                                        UpdateDebtorCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    Else
                                        UpdateDebtorCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                        ' As in the insert branch, the model's LastSyncDateTime is
                                        ' formatted to the millisecond string first.
                                        UpdateDebtorCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", .LastSyncDateTime))
                                    End If
                                    ' The affected-row count is not checked, because the probe
                                    ' inside the same transaction has just found the row.
                                    Await UpdateDebtorCommand.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    ReplyContext.Success = False
                                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                    ' GetErrorContext receives the exception and the current
                                    ' method's name, and the failing command is passed to
                                    ' ProxyHelper.DocumentSQLiteCommand to build the
                                    ' AdditionalInformation text.
                                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateDebtorCommand)
                                    Return ReplyContext
                                End Try
                            Else
                                Try
                                    ' These parameters are bound in the same order and with the
                                    ' same conversions as the update branch. A change to one list
                                    ' must be mirrored in the other list and in both SQL strings.
                                    InsertDebtorCommand.Parameters.Clear()
                                    InsertDebtorCommand.Parameters.AddWithValue("@Debtor", .Debtor.ToString)
                                    InsertDebtorCommand.Parameters.AddWithValue("@AccountNo", .AccountNo)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DebtorStatus", .DebtorStatus)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DebtAllowanceDate", CoreFunctions.SetSQLiteNullable(.DebtAllowanceDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@DebtAllowanceNotes", .DebtAllowanceNotes)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDStartDate", CoreFunctions.SetSQLiteNullable(.DDStartDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDSortCode", .DDSortCode)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDAccountNo", .DDAccountNo)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDAccountName", .DDAccountName)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDAmount", .DDAmount)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDRef", .DDRef)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDNextPaymentDate", CoreFunctions.SetSQLiteNullable(.DDNextPaymentDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDSubmittedAmount", .DDSubmittedAmount)
                                    InsertDebtorCommand.Parameters.AddWithValue("@DDSubmittedDate", CoreFunctions.SetSQLiteNullable(.DDSubmittedDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@GiftAidAgreementDate", CoreFunctions.SetSQLiteNullable(.GiftAidAgreementDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@LastPaymentReminder", CoreFunctions.SetSQLiteNullable(.LastPaymentReminder, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@OutstandingBalance", .OutstandingBalance)
                                    InsertDebtorCommand.Parameters.AddWithValue("@ScheduledPayments", .ScheduledPayments)
                                    InsertDebtorCommand.Parameters.AddWithValue("@LastInvoiceDate", CoreFunctions.SetSQLiteNullable(.LastInvoiceDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@LastPaymentDate", CoreFunctions.SetSQLiteNullable(.LastPaymentDate, "DateTime"))
                                    InsertDebtorCommand.Parameters.AddWithValue("@LastCardPaymentStatus", .LastCardPaymentStatus)
                                    InsertDebtorCommand.Parameters.AddWithValue("@InstallmentOption", .InstallmentOption)
                                    InsertDebtorCommand.Parameters.AddWithValue("@Archive", .Archive)
                                    If RecordInSync = True Then
                                        ' DBNull.Value is what makes the provider store a SQL NULL
                                        ' for ModifiedDateTime on a freshly synchronised row.
                                        InsertDebtorCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        InsertDebtorCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    Else
                                        ' As in the update branch, ModifiedDateTime is bound as the
                                        ' local time as text with milliseconds.
                                        InsertDebtorCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                        ' The model's own LastSyncDateTime is kept, so a locally
                                        ' created row records whatever sync time the model already
                                        ' carried.
                                        InsertDebtorCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", .LastSyncDateTime))
                                    End If
                                    ' A constraint or type error raised here ends the whole method
                                    ' through the handler below, and the models processed earlier
                                    ' are discarded along with this one.
                                    Await InsertDebtorCommand.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    ReplyContext.Success = False
                                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertDebtorCommand)
                                    ' Returns without committing, so the whole batch is rolled
                                    ' back.
                                    Return ReplyContext
                                End Try
                            End If 'InsertOrUpdate
                        End With
                    Next
                Catch ex As Exception
                    ' Catches anything thrown outside the per-statement handlers, such as a
                    ' Nothing list. The connection string goes into the reply, and the batch
                    ' is rolled back without committing.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & DC.Connection.ConnectionString
                    Return ReplyContext
                End Try
                ' Reached only after a full loop. It is not reached after any failure.
                TR.Commit()
            End Using
        End Using
        ' Reached only on success, with the reply as constructed, because every failure path
        ' returns earlier from inside the Using blocks.
        Return ReplyContext
    End Function
#End Region
#Region "Delete Methods"
#End Region
#End Region
End Class
