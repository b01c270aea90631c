' Writes a batch of event delegate models into a SQLite table and reports the outcome through a
' ServerReplyContext, not by throwing. One select, one update and one insert command are prepared
' once on a shared connection and transaction, then reused for each model. For each model, the
' select checks whether its key exists, and the result decides which write command is bound and
' run. Each exception caught inside the loop fills the reply with error context from ProxyHelper
' and returns early, so the final commit is reached only after the whole list has been written.
' Callers must check the reply, because failures inside the loop come back as values, not
' exceptions.
Imports System.Data.Common
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy

    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Writes every model to the local table in one transaction, updating rows whose
    ''' EventDelegate key already exists and inserting the rest. RecordInSync True stamps rows
    ''' as just synchronised. False stamps them as locally modified so they still count as
    ''' pending. Any failure returns at once without committing, so the
    ''' transaction is rolled back on dispose and none of the batch's earlier writes are kept.
    ''' </summary>
    Public Async Function UpdateEventDelegateListToSyncAsync(RecordInSync As Boolean, EventDelegateModels As List(Of EventDelegateModel)) As Task(Of ServerReplyContext)
        ' The reply is changed only when an error is caught; on success the same object is
        ' returned as it was created, so the caller sees its initial Success value.
        Dim _reply As New ServerReplyContext
        Dim _dataTable As String = "tblEventDelegate"
        ' When UseMasterDatabase is set, every statement below targets tblEventDelegateMaster
        ' instead of tblEventDelegate; the name is joined into the SQL text because a table name
        ' cannot be bound as a parameter.
        If UseMasterDatabase Then _dataTable &= "Master"

        Using de As New DatabaseConnection
            ' Passing True to BeginTransaction asks Microsoft.Data.Sqlite for a deferred
            ' transaction, so SQLite takes its locks when the first statement runs, not at this
            ' call.
            Using DbTrans As SqliteTransaction = de.Connection.BeginTransaction(True)

                ' Each command gets both the connection and DbTrans. Microsoft.Data.Sqlite
                ' requires a command on a connection with an open transaction to carry that
                ' transaction, and this also makes its writes part of the commit below. The same
                ' three command objects are reused for every model.
                Dim _selectCmd As New SqliteCommand("Select [EventDelegate] from " & _dataTable & " where EventDelegate = @EventDelegate", de.Connection, DbTrans)
                _selectCmd.CommandType = CommandType.Text

                ' The update overwrites every listed column from the model, including the key
                ' itself with the same value. It leaves RecordDeleted untouched, so a row already
                ' flagged deleted keeps that flag after being refreshed.
                Dim _updateCMD As New SqliteCommand("Update " & _dataTable & " Set [EventDelegate] = @EventDelegate,[EventID] = @EventID,[PupilID] = @PupilID,[Debtor] = @Debtor,[Booker] = @Booker,[Status] = @Status,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReasonInfo] = @LeaveReasonInfo,[LeaveReason] = @LeaveReason,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[LeadDelegateQty] = @LeadDelegateQty,[DelegateQty] = @DelegateQty,[DelegateType1Qty] = @DelegateType1Qty,[DelegateType2Qty] = @DelegateType2Qty,[DelegateType3Qty] = @DelegateType3Qty,[DelegateType4Qty] = @DelegateType4Qty,[DiscountCodeID] = @DiscountCodeID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[VATCode] = @VATCode,[DepositInvoiceTransID] = @DepositInvoiceTransID,[InvoiceTransID] = @InvoiceTransID,[InterestSource] = @InterestSource,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[OfferDate] = @OfferDate,[InviteDate] = @InviteDate,[Experience] = @Experience,[Reason] = @Reason,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[Tags] = @Tags,[Remission] = @Remission,[Subsidy] = @Subsidy,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[Narrative] = @Narrative,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventDelegate]= @EventDelegate", de.Connection, DbTrans)
                _updateCMD.CommandType = CommandType.Text

                ' New rows get RecordDeleted fixed at the literal 0. The column list and the
                ' values list must stay in the same order and count as each other, and must match
                ' the parameters bound in the insert branch.
                Dim _insertCMD As New SqliteCommand("Insert into " & _dataTable & "([EventDelegate],[EventID],[PupilID],[Debtor],[Booker],[Status],[StartDate],[FinishDate],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReasonInfo],[LeaveReason],[ApplicationDateTime],[ApplicationRef],[LeadDelegateQty],[DelegateQty],[DelegateType1Qty],[DelegateType2Qty],[DelegateType3Qty],[DelegateType4Qty],[DiscountCodeID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[VATCode],[DepositInvoiceTransID],[InvoiceTransID],[InterestSource],[AdditionalInformationForm],[AdditionalInformationXML],[OfferDate],[InviteDate],[Experience],[Reason],[ChangeRequestDate],[ChangeRequestInfo],[Tags],[Remission],[Subsidy],[DiscountDsc],[Discount],[Narrative],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventDelegate,@EventID,@PupilID,@Debtor,@Booker,@Status,@StartDate,@FinishDate,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReasonInfo,@LeaveReason,@ApplicationDateTime,@ApplicationRef,@LeadDelegateQty,@DelegateQty,@DelegateType1Qty,@DelegateType2Qty,@DelegateType3Qty,@DelegateType4Qty,@DiscountCodeID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@VATCode,@DepositInvoiceTransID,@InvoiceTransID,@InterestSource,@AdditionalInformationForm,@AdditionalInformationXML,@OfferDate,@InviteDate,@Experience,@Reason,@ChangeRequestDate,@ChangeRequestInfo,@Tags,@Remission,@Subsidy,@DiscountDsc,@Discount,@Narrative,@ModifiedDateTime,@LastSyncDateTime,0)", de.Connection, DbTrans)
                _insertCMD.CommandType = CommandType.Text

                ' This outer handler catches what the per-command handlers do not, such as a
                ' failure while binding the probe key before its own Try. It then abandons the
                ' batch the same way.
                Try
                    ' An empty list skips the loop, so the transaction commits with no writes and
                    ' the reply comes back untouched.
                    For Each EventDelegateModel In EventDelegateModels
                        Dim _exists As Boolean = False
                        ' AddWithValue appends, so clearing first keeps exactly one @EventDelegate
                        ' per run; without it, the second model would add a duplicate name.
                        _selectCmd.Parameters.Clear()
                        ' The key is compared as its ToString text, so a row matches only if it
                        ' was stored in the same text form that the update and insert branches
                        ' write.
                        _selectCmd.Parameters.AddWithValue("@EventDelegate", EventDelegateModel.EventDelegate.ToString)

                        Try
                            ' Any returned row sets _exists. The Using block drains and disposes
                            ' the reader before a write command runs on the same connection. If
                            ' several rows share the key, the update below rewrites all of them.
                            Using _ds As SqliteDataReader = Await _selectCmd.ExecuteReaderAsync
                                While _ds.Read
                                    _exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed probe returns before DbTrans.Commit. AdditionalInformation
                            ' carries the select command as documented by ProxyHelper, so the
                            ' failing key can be seen.
                            _reply.Success = False
                            _reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            _reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_selectCmd)
                            Return _reply
                        End Try

                        ' A found key sends the model to the update branch; no row sends it to the
                        ' insert branch.
                        If _exists Then
                            ' Parameters are rebound from scratch for every model, using the names
                            ' the SQL text expects; a name left unbound makes the statement fail
                            ' and return the error reply.
                            _updateCMD.Parameters.Clear()
                            Try
                                _updateCMD.Parameters.AddWithValue("@EventDelegate", EventDelegateModel.EventDelegate.ToString)
                                _updateCMD.Parameters.AddWithValue("@EventID", EventDelegateModel.EventID.ToString)
                                ' Optional references go through SetSQLiteNullable with the tag
                                ' "Guid", and optional dates with "DateTime". Required values such
                                ' as EventID are bound as their ToString text or passed as they
                                ' are.
                                _updateCMD.Parameters.AddWithValue("@PupilID", SetSQLiteNullable(EventDelegateModel.PupilID, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(EventDelegateModel.Debtor, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Booker", SetSQLiteNullable(EventDelegateModel.Booker, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Status", EventDelegateModel.Status)
                                _updateCMD.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(EventDelegateModel.StartDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(EventDelegateModel.FinishDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(EventDelegateModel.LeaveRequestDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@LeaveRequestInfo", EventDelegateModel.LeaveRequestInfo)
                                _updateCMD.Parameters.AddWithValue("@LeaveReasonInfo", EventDelegateModel.LeaveReasonInfo)
                                _updateCMD.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(EventDelegateModel.LeaveReason, "Guid"))
                                ' ApplicationDateTime is first moved to local time: a Utc or
                                ' Unspecified kind value is converted, and a Local one is kept. It
                                ' is then written as text with a four-digit year, month, day,
                                ' 24-hour time and three millisecond digits. The same pattern is
                                ' used for every timestamp here.
                                _updateCMD.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateModel.ApplicationDateTime.ToLocalTime))
                                _updateCMD.Parameters.AddWithValue("@ApplicationRef", EventDelegateModel.ApplicationRef)
                                _updateCMD.Parameters.AddWithValue("@LeadDelegateQty", EventDelegateModel.LeadDelegateQty)
                                _updateCMD.Parameters.AddWithValue("@DelegateQty", EventDelegateModel.DelegateQty)
                                _updateCMD.Parameters.AddWithValue("@DelegateType1Qty", EventDelegateModel.DelegateType1Qty)
                                _updateCMD.Parameters.AddWithValue("@DelegateType2Qty", EventDelegateModel.DelegateType2Qty)
                                _updateCMD.Parameters.AddWithValue("@DelegateType3Qty", EventDelegateModel.DelegateType3Qty)
                                _updateCMD.Parameters.AddWithValue("@DelegateType4Qty", EventDelegateModel.DelegateType4Qty)
                                _updateCMD.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(EventDelegateModel.DiscountCodeID, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(EventDelegateModel.Bursary1, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(EventDelegateModel.Bursary2, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Bursary1Amt", EventDelegateModel.Bursary1Amt)
                                _updateCMD.Parameters.AddWithValue("@Bursary2Amt", EventDelegateModel.Bursary2Amt)
                                ' VATCode is stored as its ToString text, not as the value itself.
                                _updateCMD.Parameters.AddWithValue("@VATCode", EventDelegateModel.VATCode.ToString)
                                _updateCMD.Parameters.AddWithValue("@DepositInvoiceTransID", SetSQLiteNullable(EventDelegateModel.DepositInvoiceTransID, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(EventDelegateModel.InvoiceTransID, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@InterestSource", SetSQLiteNullable(EventDelegateModel.InterestSource, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(EventDelegateModel.AdditionalInformationForm, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@AdditionalInformationXML", EventDelegateModel.AdditionalInformationXML)
                                _updateCMD.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(EventDelegateModel.OfferDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@InviteDate", SetSQLiteNullable(EventDelegateModel.InviteDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@Experience", EventDelegateModel.Experience)
                                _updateCMD.Parameters.AddWithValue("@Reason", EventDelegateModel.Reason)
                                _updateCMD.Parameters.AddWithValue("@ChangeRequestDate", SetSQLiteNullable(EventDelegateModel.ChangeRequestDate, "DateTime"))
                                _updateCMD.Parameters.AddWithValue("@ChangeRequestInfo", EventDelegateModel.ChangeRequestInfo)
                                _updateCMD.Parameters.AddWithValue("@Tags", EventDelegateModel.Tags)
                                _updateCMD.Parameters.AddWithValue("@Remission", SetSQLiteNullable(EventDelegateModel.Remission, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@Subsidy", SetSQLiteNullable(EventDelegateModel.Subsidy, "Guid"))
                                _updateCMD.Parameters.AddWithValue("@DiscountDsc", EventDelegateModel.DiscountDsc)
                                _updateCMD.Parameters.AddWithValue("@Discount", EventDelegateModel.Discount)
                                _updateCMD.Parameters.AddWithValue("@Narrative", EventDelegateModel.Narrative)
                                ' With RecordInSync True, ModifiedDateTime becomes NULL and
                                ' LastSyncDateTime becomes the current local time. With False,
                                ' ModifiedDateTime becomes now and LastSyncDateTime keeps the
                                ' model's value, formatted without a ToLocalTime step.
                                ' DateTime.Now is read separately for each model, so rows in one
                                ' batch can carry slightly different times.
                                If RecordInSync Then
                                    _updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    _updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    _updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    _updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateModel.LastSyncDateTime))
                                End If

                                ' The affected-row count is not checked; once the probe has found
                                ' the key, the update is taken as having reached it.
                                Await _updateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' An update failure records the update command with its bound
                                ' values and leaves the loop, so later models in the list are
                                ' never attempted.
                                _reply.Success = False
                                _reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                _reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updateCMD)
                                Return _reply
                            End Try

                        Else
                            ' This branch binds the same parameter list as the update branch. A
                            ' column added to one SQL statement needs its binding added in both
                            ' branches, or the statement fails on an unbound name.
                            Try
                                _insertCMD.Parameters.Clear()
                                _insertCMD.Parameters.AddWithValue("@EventDelegate", EventDelegateModel.EventDelegate.ToString)
                                _insertCMD.Parameters.AddWithValue("@EventID", EventDelegateModel.EventID.ToString)
                                _insertCMD.Parameters.AddWithValue("@PupilID", SetSQLiteNullable(EventDelegateModel.PupilID, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Debtor", SetSQLiteNullable(EventDelegateModel.Debtor, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Booker", SetSQLiteNullable(EventDelegateModel.Booker, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Status", EventDelegateModel.Status)
                                _insertCMD.Parameters.AddWithValue("@StartDate", SetSQLiteNullable(EventDelegateModel.StartDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@FinishDate", SetSQLiteNullable(EventDelegateModel.FinishDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@LeaveRequestDate", SetSQLiteNullable(EventDelegateModel.LeaveRequestDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@LeaveRequestInfo", EventDelegateModel.LeaveRequestInfo)
                                _insertCMD.Parameters.AddWithValue("@LeaveReasonInfo", EventDelegateModel.LeaveReasonInfo)
                                _insertCMD.Parameters.AddWithValue("@LeaveReason", SetSQLiteNullable(EventDelegateModel.LeaveReason, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateModel.ApplicationDateTime.ToLocalTime))
                                _insertCMD.Parameters.AddWithValue("@ApplicationRef", EventDelegateModel.ApplicationRef)
                                _insertCMD.Parameters.AddWithValue("@LeadDelegateQty", EventDelegateModel.LeadDelegateQty)
                                _insertCMD.Parameters.AddWithValue("@DelegateQty", EventDelegateModel.DelegateQty)
                                _insertCMD.Parameters.AddWithValue("@DelegateType1Qty", EventDelegateModel.DelegateType1Qty)
                                _insertCMD.Parameters.AddWithValue("@DelegateType2Qty", EventDelegateModel.DelegateType2Qty)
                                _insertCMD.Parameters.AddWithValue("@DelegateType3Qty", EventDelegateModel.DelegateType3Qty)
                                _insertCMD.Parameters.AddWithValue("@DelegateType4Qty", EventDelegateModel.DelegateType4Qty)
                                _insertCMD.Parameters.AddWithValue("@DiscountCodeID", SetSQLiteNullable(EventDelegateModel.DiscountCodeID, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Bursary1", SetSQLiteNullable(EventDelegateModel.Bursary1, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Bursary2", SetSQLiteNullable(EventDelegateModel.Bursary2, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Bursary1Amt", EventDelegateModel.Bursary1Amt)
                                _insertCMD.Parameters.AddWithValue("@Bursary2Amt", EventDelegateModel.Bursary2Amt)
                                _insertCMD.Parameters.AddWithValue("@VATCode", EventDelegateModel.VATCode.ToString)
                                _insertCMD.Parameters.AddWithValue("@DepositInvoiceTransID", SetSQLiteNullable(EventDelegateModel.DepositInvoiceTransID, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@InvoiceTransID", SetSQLiteNullable(EventDelegateModel.InvoiceTransID, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@InterestSource", SetSQLiteNullable(EventDelegateModel.InterestSource, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(EventDelegateModel.AdditionalInformationForm, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@AdditionalInformationXML", EventDelegateModel.AdditionalInformationXML)
                                _insertCMD.Parameters.AddWithValue("@OfferDate", SetSQLiteNullable(EventDelegateModel.OfferDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@InviteDate", SetSQLiteNullable(EventDelegateModel.InviteDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@Experience", EventDelegateModel.Experience)
                                _insertCMD.Parameters.AddWithValue("@Reason", EventDelegateModel.Reason)
                                _insertCMD.Parameters.AddWithValue("@ChangeRequestDate", SetSQLiteNullable(EventDelegateModel.ChangeRequestDate, "DateTime"))
                                _insertCMD.Parameters.AddWithValue("@ChangeRequestInfo", EventDelegateModel.ChangeRequestInfo)
                                _insertCMD.Parameters.AddWithValue("@Tags", EventDelegateModel.Tags)
                                _insertCMD.Parameters.AddWithValue("@Remission", SetSQLiteNullable(EventDelegateModel.Remission, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@Subsidy", SetSQLiteNullable(EventDelegateModel.Subsidy, "Guid"))
                                _insertCMD.Parameters.AddWithValue("@DiscountDsc", EventDelegateModel.DiscountDsc)
                                _insertCMD.Parameters.AddWithValue("@Discount", EventDelegateModel.Discount)
                                _insertCMD.Parameters.AddWithValue("@Narrative", EventDelegateModel.Narrative)
                                ' Same timestamp rule as the update branch, so a row ends up
                                ' pending or synced the same way whether it was inserted or
                                ' updated.
                                If RecordInSync Then
                                    _insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    _insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    _insertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    _insertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateModel.LastSyncDateTime))
                                End If

                                ' All commands share the transaction, so a row inserted here is
                                ' visible to the probe for later models in the same batch. A key
                                ' repeated in the list is therefore inserted once and then updated
                                ' by its later copies.
                                Await _insertCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' The error context here documents the insert command, so an
                                ' insert failure can be told apart from a probe or update failure.
                                _reply.Success = False
                                _reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                _reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_insertCMD)
                                Return _reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Unlike the inner handlers, this one attaches the connection string, not a
                    ' SQL text, because the failing step may not belong to any one command.
                    _reply.Success = False
                    _reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    _reply.ErrorContext.AdditionalInformation = "Connection String : " & de.Connection.ConnectionString
                    Return _reply
                End Try
                ' Reached only when every model has been written without an exception; committing
                ' here makes all of the batch's rows durable together.
                DbTrans.Commit()
            End Using
        End Using
        ' The success path returns the reply without setting any field on it.
        Return _reply
    End Function

End Class
