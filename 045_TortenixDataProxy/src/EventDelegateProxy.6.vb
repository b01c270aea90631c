' Applies a batch of event delegate records received from the server to the local SQLite table,
' either the normal table or its Master copy. After the table is validated, three commands are
' prepared once and reused for every record. A key lookup decides, record by record, whether the
' parameterised UPDATE or the INSERT runs. The RecordInSync flag decides which of the two
' timestamp columns gets the current time. Records are processed in list order, and the first
' failure stops the batch and is reported through the returned ServerReplyContext.
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Reflection
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ProxyHelper
Imports Microsoft.Data.Sqlite
Imports SQLitePCL

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Update the base Client EventDelegates given some changes from the Server
    ''' </summary>
    ''' <param name="RecordInSync">Is the Local Database in Sync with the Server Database</param>
    ''' <param name="syncEventDelegateModels">
    ''' List of EventDelegates to be updated
    ''' </param>
    Public Async Function UpdateEventDelegateListToSyncAsync(RecordInSync As Boolean, syncEventDelegateModels As List(Of syncEventDelegateModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' ValidateLocalTable gets the same flag that later picks the table name, so the check
        ' applies to whichever table will be written. On failure its result is converted and
        ' returned before any command is created, so there is nothing to dispose on that path.
        Dim syncReply = ValidateLocalTable(UseMasterDatabase)
        If syncReply.Success = False Then Return syncReply.ToServerReplyContext
        'Now we can get to work
        Dim TableName = "tblEventDelegate"
        ' With UseMasterDatabase set, the name becomes tblEventDelegateMaster, so both tables must
        ' carry every column named in the three statements below.
        If UseMasterDatabase = True Then TableName &= "Master"
        ' This existence probe selects only the key column, because the loop below only needs to
        ' know whether any row comes back. The table name is concatenated into the text because
        ' SQL parameters cannot stand for identifiers.
        Dim cmdCheck = New SqliteCommand("Select [EventDelegate] from " & TableName & " where EventDelegate = @EventDelegate", LocalDatabase.LocalDatabaseConnection)
        cmdCheck.CommandType = CommandType.Text
        ' The UPDATE writes every column except RecordDeleted, so an existing row keeps whatever
        ' RecordDeleted value it already has. EventDelegate is both set and matched through the
        ' same parameter, so the key itself never changes.
        Dim cmdEventDelegate = New SqliteCommand("Update " & TableName & " Set [EventDelegate] = @EventDelegate,[EventID] = @EventID,[PupilID] = @PupilID,[Debtor] = @Debtor,[Booker] = @Booker,[Status] = @Status,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReasonInfo] = @LeaveReasonInfo,[LeaveReason] = @LeaveReason,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[LeadDelegateQty] = @LeadDelegateQty,[DelegateQty] = @DelegateQty,[DelegateType1Qty] = @DelegateType1Qty,[DelegateType2Qty] = @DelegateType2Qty,[DelegateType3Qty] = @DelegateType3Qty,[DelegateType4Qty] = @DelegateType4Qty,[DiscountCodeID] = @DiscountCodeID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[VATCode] = @VATCode,[VATRate] = @VATRate,[DepositAmt] = @DepositAmt,[DepositDiscountCodeAmt] = @DepositDiscountCodeAmt,[DepositBursary1Amt] = @DepositBursary1Amt,[DepositBursary2Amt] = @DepositBursary2Amt,[DepositGoodsValue] = @DepositGoodsValue,[DepositVATValue] = @DepositVATValue,[DepositInvoiceTransID] = @DepositInvoiceTransID,[Fee] = @Fee,[DiscountCodeAmt] = @DiscountCodeAmt,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[GoodsValue] = @GoodsValue,[VATValue] = @VATValue,[InvoiceTransID] = @InvoiceTransID,[InterestSource] = @InterestSource,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[OfferDate] = @OfferDate,[InviteDate] = @InviteDate,[Experience] = @Experience,[Reason] = @Reason,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventDelegate]= @EventDelegate", LocalDatabase.LocalDatabaseConnection)
        cmdEventDelegate.CommandType = CommandType.Text
        ' The INSERT lists the same columns plus RecordDeleted, which is fixed at 0 for every
        ' newly inserted row. Its parameter names match the UPDATE's, which is why the two
        ' branches below bind them identically.
        Dim cmdNew = New SqliteCommand("Insert into " & TableName & "([EventDelegate],[EventID],[PupilID],[Debtor],[Booker],[Status],[StartDate],[FinishDate],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReasonInfo],[LeaveReason],[ApplicationDateTime],[ApplicationRef],[LeadDelegateQty],[DelegateQty],[DelegateType1Qty],[DelegateType2Qty],[DelegateType3Qty],[DelegateType4Qty],[DiscountCodeID],[Bursary1],[Bursary2],[VATCode],[VATRate],[DepositAmt],[DepositDiscountCodeAmt],[DepositBursary1Amt],[DepositBursary2Amt],[DepositGoodsValue],[DepositVATValue],[DepositInvoiceTransID],[Fee],[DiscountCodeAmt],[Bursary1Amt],[Bursary2Amt],[GoodsValue],[VATValue],[InvoiceTransID],[InterestSource],[AdditionalInformationForm],[AdditionalInformationXML],[OfferDate],[InviteDate],[Experience],[Reason],[ChangeRequestDate],[ChangeRequestInfo],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventDelegate,@EventID,@PupilID,@Debtor,@Booker,@Status,@StartDate,@FinishDate,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReasonInfo,@LeaveReason,@ApplicationDateTime,@ApplicationRef,@LeadDelegateQty,@DelegateQty,@DelegateType1Qty,@DelegateType2Qty,@DelegateType3Qty,@DelegateType4Qty,@DiscountCodeID,@Bursary1,@Bursary2,@VATCode,@VATRate,@DepositAmt,@DepositDiscountCodeAmt,@DepositBursary1Amt,@DepositBursary2Amt,@DepositGoodsValue,@DepositVATValue,@DepositInvoiceTransID,@Fee,@DiscountCodeAmt,@Bursary1Amt,@Bursary2Amt,@GoodsValue,@VATValue,@InvoiceTransID,@InterestSource,@AdditionalInformationForm,@AdditionalInformationXML,@OfferDate,@InviteDate,@Experience,@Reason,@ChangeRequestDate,@ChangeRequestInfo,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdNew.CommandType = CommandType.Text
        ' Success and ErrorContext are only set on the failure paths below, so when every record
        ' succeeds the caller gets Reply as constructed.
        Dim Reply As New ServerReplyContext
        Try
            ' Records are applied one at a time, and this method opens no transaction. When a
            ' later record fails, the statements already executed for earlier records are not
            ' rolled back here. An empty list skips the loop and returns Reply unchanged.
            For Each syncEventDelegateModel In syncEventDelegateModels
                Dim RecordExists As Boolean = False
                ' When IsNewDatabase is set, the lookup is skipped and every record goes to the
                ' INSERT branch, including keys that appear twice in the list.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    ' Each command is reused for every record, so the previous record's parameters
                    ' must be cleared first; otherwise AddWithValue would add a second parameter
                    ' with the same name. These two lines sit outside the inner Try, so an
                    ' exception here lands in the outer Catch instead.
                    cmdCheck.Parameters.Clear()
                    cmdCheck.Parameters.AddWithValue("@EventDelegate", syncEventDelegateModel.EventDelegate.ToString)
                    Try
                        ' The reader is drained, and any returned row sets RecordExists. Duplicate
                        ' keys therefore still lead to one UPDATE, and its Where clause touches
                        ' all of them.
                        Using reader = Await cmdCheck.ExecuteReaderAsync
                            Do While reader.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed lookup stops the whole batch. DocumentSQLiteCommand attaches
                        ' the command text and its bound key to the error context, so the failing
                        ' record can be identified.
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdCheck)
                        ' Returning from inside the Try still runs the Finally below, so the
                        ' commands are disposed on this path too.
                        Return Reply
                    End Try
                End If
                ' Existing rows are updated in place; missing rows fall through to the INSERT
                ' branch, which is the only path that writes RecordDeleted.
                If RecordExists = True Then
                    cmdEventDelegate.Parameters.Clear()
                    Try
                        ' Identifiers are bound as their string form, the same form used for the
                        ' lookup key above. If the two ever differed, the existence test would
                        ' miss the row and a second copy would be inserted.
                        cmdEventDelegate.Parameters.AddWithValue("@EventDelegate", syncEventDelegateModel.EventDelegate.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@EventID", syncEventDelegateModel.EventID.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@PupilID", syncEventDelegateModel.PupilID.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@Debtor", syncEventDelegateModel.Debtor.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@Booker", syncEventDelegateModel.Booker.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@Status", syncEventDelegateModel.Status)
                        ' StartDate is formatted inline to minute precision rather than going
                        ' through SetSQLiteNullable, so it is always written as text. Seconds are
                        ' dropped: a time of 09:30:45 is stored as 09:30 after the date part.
                        cmdEventDelegate.Parameters.AddWithValue("@StartDate", $"{syncEventDelegateModel.StartDate:yyyy-MM-dd HH:mm}")
                        ' Optional dates and identifiers go through SetSQLiteNullable with a type
                        ' name, while required ones are formatted or converted inline.
                        cmdEventDelegate.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(syncEventDelegateModel.FinishDate, "DateTime"))
                        cmdEventDelegate.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(syncEventDelegateModel.LeaveRequestDate, "DateTime"))
                        cmdEventDelegate.Parameters.AddWithValue("@LeaveRequestInfo", syncEventDelegateModel.LeaveRequestInfo)
                        cmdEventDelegate.Parameters.AddWithValue("@LeaveReasonInfo", syncEventDelegateModel.LeaveReasonInfo)
                        cmdEventDelegate.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(syncEventDelegateModel.LeaveReason, "Guid"))
                        ' ApplicationDateTime uses the same year-first, minute-precision pattern
                        ' as StartDate, so both compare and sort chronologically as plain text.
                        cmdEventDelegate.Parameters.AddWithValue("@ApplicationDateTime", $"{syncEventDelegateModel.ApplicationDateTime:yyyy-MM-dd HH:mm}")
                        cmdEventDelegate.Parameters.AddWithValue("@ApplicationRef", syncEventDelegateModel.ApplicationRef)
                        cmdEventDelegate.Parameters.AddWithValue("@LeadDelegateQty", syncEventDelegateModel.LeadDelegateQty)
                        cmdEventDelegate.Parameters.AddWithValue("@DelegateQty", syncEventDelegateModel.DelegateQty)
                        cmdEventDelegate.Parameters.AddWithValue("@DelegateType1Qty", syncEventDelegateModel.DelegateType1Qty)
                        cmdEventDelegate.Parameters.AddWithValue("@DelegateType2Qty", syncEventDelegateModel.DelegateType2Qty)
                        cmdEventDelegate.Parameters.AddWithValue("@DelegateType3Qty", syncEventDelegateModel.DelegateType3Qty)
                        cmdEventDelegate.Parameters.AddWithValue("@DelegateType4Qty", syncEventDelegateModel.DelegateType4Qty)
                        cmdEventDelegate.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(syncEventDelegateModel.DiscountCodeID, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(syncEventDelegateModel.Bursary1, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(syncEventDelegateModel.Bursary2, "Guid"))
                        ' VATCode is stored as its string form, while VATRate and the amount
                        ' fields below are bound with their own .NET values, leaving the storage
                        ' type to the provider.
                        cmdEventDelegate.Parameters.AddWithValue("@VATCode", syncEventDelegateModel.VATCode.ToString)
                        cmdEventDelegate.Parameters.AddWithValue("@VATRate", syncEventDelegateModel.VATRate)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositAmt", syncEventDelegateModel.DepositAmt)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositDiscountCodeAmt", syncEventDelegateModel.DepositDiscountCodeAmt)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositBursary1Amt", syncEventDelegateModel.DepositBursary1Amt)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositBursary2Amt", syncEventDelegateModel.DepositBursary2Amt)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositGoodsValue", syncEventDelegateModel.DepositGoodsValue)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositVATValue", syncEventDelegateModel.DepositVATValue)
                        cmdEventDelegate.Parameters.AddWithValue("@DepositInvoiceTransID", SetSQLiteNullable(syncEventDelegateModel.DepositInvoiceTransID, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@Fee", syncEventDelegateModel.Fee)
                        cmdEventDelegate.Parameters.AddWithValue("@DiscountCodeAmt", syncEventDelegateModel.DiscountCodeAmt)
                        cmdEventDelegate.Parameters.AddWithValue("@Bursary1Amt", syncEventDelegateModel.Bursary1Amt)
                        cmdEventDelegate.Parameters.AddWithValue("@Bursary2Amt", syncEventDelegateModel.Bursary2Amt)
                        cmdEventDelegate.Parameters.AddWithValue("@GoodsValue", syncEventDelegateModel.GoodsValue)
                        cmdEventDelegate.Parameters.AddWithValue("@VATValue", syncEventDelegateModel.VATValue)
                        cmdEventDelegate.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(syncEventDelegateModel.InvoiceTransID, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@InterestSource", SetSQLiteNullable(syncEventDelegateModel.InterestSource, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(syncEventDelegateModel.AdditionalInformationForm, "Guid"))
                        cmdEventDelegate.Parameters.AddWithValue("@AdditionalInformationXML", syncEventDelegateModel.AdditionalInformationXML)
                        cmdEventDelegate.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(syncEventDelegateModel.OfferDate, "DateTime"))
                        cmdEventDelegate.Parameters.AddWithValue("@InviteDate", SetSQLiteNullable(syncEventDelegateModel.InviteDate, "DateTime"))
                        cmdEventDelegate.Parameters.AddWithValue("@Experience", syncEventDelegateModel.Experience)
                        cmdEventDelegate.Parameters.AddWithValue("@Reason", syncEventDelegateModel.Reason)
                        cmdEventDelegate.Parameters.AddWithValue("@ChangeRequestDate", SetSQLiteNullable(syncEventDelegateModel.ChangeRequestDate, "DateTime"))
                        cmdEventDelegate.Parameters.AddWithValue("@ChangeRequestInfo", syncEventDelegateModel.ChangeRequestInfo)
                        cmdEventDelegate.Parameters.AddWithValue("@Tags", syncEventDelegateModel.Tags)
                        ' When RecordInSync is true, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to the current local time. Otherwise
                        ' ModifiedDateTime gets the current time and LastSyncDateTime keeps the
                        ' model's value. For example, a call at 14:05 with the flag true stores
                        ' NULL and a time of 14:05; with the flag false it stores 14:05 and the
                        ' model's sync time.
                        If RecordInSync = True Then
                            cmdEventDelegate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdEventDelegate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            cmdEventDelegate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            cmdEventDelegate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncEventDelegateModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        ' The affected-row count is ignored, so an UPDATE that matches no row
                        ' completes without any error being reported.
                        Await cmdEventDelegate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' A failure while binding or executing the UPDATE ends the batch at once,
                        ' with this command's text and parameters in AdditionalInformation.
                        ' Records after this one are not attempted.
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdEventDelegate)
                        Return Reply
                    End Try
                Else
                    Try
                        ' The clearing happens inside this Try, unlike the lookup's, so any
                        ' failure from here on is reported with the INSERT command attached.
                        cmdNew.Parameters.Clear()
                        ' Parameters are bound exactly as in the UPDATE branch. A new column
                        ' therefore needs a matching parameter in both branches and in both
                        ' statement texts.
                        cmdNew.Parameters.AddWithValue("@EventDelegate", syncEventDelegateModel.EventDelegate.ToString)
                        cmdNew.Parameters.AddWithValue("@EventID", syncEventDelegateModel.EventID.ToString)
                        cmdNew.Parameters.AddWithValue("@PupilID", syncEventDelegateModel.PupilID.ToString)
                        cmdNew.Parameters.AddWithValue("@Debtor", syncEventDelegateModel.Debtor.ToString)
                        cmdNew.Parameters.AddWithValue("@Booker", syncEventDelegateModel.Booker.ToString)
                        cmdNew.Parameters.AddWithValue("@Status", syncEventDelegateModel.Status)
                        cmdNew.Parameters.AddWithValue("@StartDate", $"{syncEventDelegateModel.StartDate:yyyy-MM-dd HH:mm}")
                        cmdNew.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(syncEventDelegateModel.FinishDate, "DateTime"))
                        cmdNew.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(syncEventDelegateModel.LeaveRequestDate, "DateTime"))
                        cmdNew.Parameters.AddWithValue("@LeaveRequestInfo", syncEventDelegateModel.LeaveRequestInfo)
                        cmdNew.Parameters.AddWithValue("@LeaveReasonInfo", syncEventDelegateModel.LeaveReasonInfo)
                        cmdNew.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(syncEventDelegateModel.LeaveReason, "Guid"))
                        cmdNew.Parameters.AddWithValue("@ApplicationDateTime", $"{syncEventDelegateModel.ApplicationDateTime:yyyy-MM-dd HH:mm}")
                        cmdNew.Parameters.AddWithValue("@ApplicationRef", syncEventDelegateModel.ApplicationRef)
                        cmdNew.Parameters.AddWithValue("@LeadDelegateQty", syncEventDelegateModel.LeadDelegateQty)
                        cmdNew.Parameters.AddWithValue("@DelegateQty", syncEventDelegateModel.DelegateQty)
                        cmdNew.Parameters.AddWithValue("@DelegateType1Qty", syncEventDelegateModel.DelegateType1Qty)
                        cmdNew.Parameters.AddWithValue("@DelegateType2Qty", syncEventDelegateModel.DelegateType2Qty)
                        cmdNew.Parameters.AddWithValue("@DelegateType3Qty", syncEventDelegateModel.DelegateType3Qty)
                        cmdNew.Parameters.AddWithValue("@DelegateType4Qty", syncEventDelegateModel.DelegateType4Qty)
                        cmdNew.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(syncEventDelegateModel.DiscountCodeID, "Guid"))
                        cmdNew.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(syncEventDelegateModel.Bursary1, "Guid"))
                        cmdNew.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(syncEventDelegateModel.Bursary2, "Guid"))
                        cmdNew.Parameters.AddWithValue("@VATCode", syncEventDelegateModel.VATCode.ToString)
                        cmdNew.Parameters.AddWithValue("@VATRate", syncEventDelegateModel.VATRate)
                        cmdNew.Parameters.AddWithValue("@DepositAmt", syncEventDelegateModel.DepositAmt)
                        cmdNew.Parameters.AddWithValue("@DepositDiscountCodeAmt", syncEventDelegateModel.DepositDiscountCodeAmt)
                        cmdNew.Parameters.AddWithValue("@DepositBursary1Amt", syncEventDelegateModel.DepositBursary1Amt)
                        cmdNew.Parameters.AddWithValue("@DepositBursary2Amt", syncEventDelegateModel.DepositBursary2Amt)
                        cmdNew.Parameters.AddWithValue("@DepositGoodsValue", syncEventDelegateModel.DepositGoodsValue)
                        cmdNew.Parameters.AddWithValue("@DepositVATValue", syncEventDelegateModel.DepositVATValue)
                        cmdNew.Parameters.AddWithValue("@DepositInvoiceTransID", SetSQLiteNullable(syncEventDelegateModel.DepositInvoiceTransID, "Guid"))
                        cmdNew.Parameters.AddWithValue("@Fee", syncEventDelegateModel.Fee)
                        cmdNew.Parameters.AddWithValue("@DiscountCodeAmt", syncEventDelegateModel.DiscountCodeAmt)
                        cmdNew.Parameters.AddWithValue("@Bursary1Amt", syncEventDelegateModel.Bursary1Amt)
                        cmdNew.Parameters.AddWithValue("@Bursary2Amt", syncEventDelegateModel.Bursary2Amt)
                        cmdNew.Parameters.AddWithValue("@GoodsValue", syncEventDelegateModel.GoodsValue)
                        cmdNew.Parameters.AddWithValue("@VATValue", syncEventDelegateModel.VATValue)
                        cmdNew.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(syncEventDelegateModel.InvoiceTransID, "Guid"))
                        cmdNew.Parameters.AddWithValue("@InterestSource", SetSQLiteNullable(syncEventDelegateModel.InterestSource, "Guid"))
                        cmdNew.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(syncEventDelegateModel.AdditionalInformationForm, "Guid"))
                        cmdNew.Parameters.AddWithValue("@AdditionalInformationXML", syncEventDelegateModel.AdditionalInformationXML)
                        cmdNew.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(syncEventDelegateModel.OfferDate, "DateTime"))
                        cmdNew.Parameters.AddWithValue("@InviteDate", SetSQLiteNullable(syncEventDelegateModel.InviteDate, "DateTime"))
                        cmdNew.Parameters.AddWithValue("@Experience", syncEventDelegateModel.Experience)
                        cmdNew.Parameters.AddWithValue("@Reason", syncEventDelegateModel.Reason)
                        cmdNew.Parameters.AddWithValue("@ChangeRequestDate", SetSQLiteNullable(syncEventDelegateModel.ChangeRequestDate, "DateTime"))
                        cmdNew.Parameters.AddWithValue("@ChangeRequestInfo", syncEventDelegateModel.ChangeRequestInfo)
                        cmdNew.Parameters.AddWithValue("@Tags", syncEventDelegateModel.Tags)
                        ' The same timestamp rule as in the UPDATE branch applies here, so
                        ' inserted and updated rows get identical stamps for the same RecordInSync
                        ' value.
                        If RecordInSync = True Then
                            cmdNew.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdNew.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            cmdNew.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            cmdNew.Parameters.AddWithValue("@LastSyncDateTime", $"{syncEventDelegateModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        ' The inserted row is visible to later lookups on the same connection. A
                        ' key that appears again later in the list therefore takes the UPDATE
                        ' branch, unless IsNewDatabase skips the lookup.
                        Await cmdNew.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdNew)
                        ' Exit For ends the loop instead of returning here. Control passes through
                        ' the Finally to the final Return, so the caller gets the same failed
                        ' Reply as in the other branches.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' The outer handler covers failures outside the per-command handlers, such as
            ' iterating a list that is Nothing or binding the lookup key. It records the
            ' connection string rather than any command's text.
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every exit path, including the early Returns inside the loop, so
            ' the three commands never outlive the call. The shared connection itself is not
            ' closed here.
            cmdCheck.Dispose()
            cmdEventDelegate.Dispose()
            cmdNew.Dispose()
        End Try
        ' This line is reached after a completed loop, after Exit For, or after the outer Catch;
        ' in each case Reply holds the outcome.
        Return Reply
    End Function

End Class
