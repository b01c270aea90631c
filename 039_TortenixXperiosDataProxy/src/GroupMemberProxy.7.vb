' Writes a batch of group member records into a local SQLite table inside one transaction. Rows
' whose ID is not yet present are inserted, and rows that already exist are overwritten. The
' single method picks the table name and prepares select, update and insert commands once. For
' each model it runs the select to decide which of the other two to execute. The RecordInSync flag
' decides how the modification and sync timestamps are stamped on each written row. The first
' failure in any step returns an error reply before Commit, so the list is written as a whole or
' not at all.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' RecordInSync True means each row is written as already synced: ModifiedDateTime is cleared
    ''' and LastSyncDateTime is set to the current local time. False means a local edit:
    ''' ModifiedDateTime gets the current time and LastSyncDateTime keeps the model's value. Reply
    ''' comes back as constructed when every record is written, and with Success False plus an
    ''' ErrorContext when any step throws. An empty list runs no commands and commits an empty
    ''' transaction. If the same GroupMemberID appears twice, the first occurrence is inserted and
    ''' the second updates it, because the select sees the row already written on this transaction,
    ''' so the later model wins.
    ''' </summary>
    Public Async Function UpdateGroupMemberListToSyncAsync(RecordInSync As Boolean, GroupMemberModels As List(Of GroupMemberModel)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        ' The table name is concatenated into all three SQL strings because SQL parameters cannot
        ' stand for identifiers. Both table variants must therefore carry every column the
        ' statements name, since the same text runs against either.
        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' BeginTransaction is called on DB.Connection straight away, so the connection must
        ' already be open once the wrapper is constructed. Microsoft.Data.Sqlite refuses to begin
        ' a transaction on a closed connection.
        Using DB As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so no lock
            ' is taken until the first select reads. The first update or insert then needs a write
            ' lock, which can fail with a busy error if another connection is writing, and that
            ' failure lands in the matching Catch below.
            Using Transaction As SqliteTransaction = DB.Connection.BeginTransaction(True)
                ' Each command is given the transaction explicitly. Microsoft.Data.Sqlite throws
                ' when a command runs on a connection with a pending transaction without being
                ' enlisted in it, so dropping this argument would make every execution fail.
                Dim SelectCommand As New SqliteCommand("Select [GroupMemberID] from " & TableName & " where GroupMemberID = @GroupMemberID", DB.Connection, Transaction)
                SelectCommand.CommandType = CommandType.Text
                ' The update sets GroupMemberID to the same value it matches on, which leaves the
                ' key unchanged. It does not touch RecordDeleted, so a row already flagged keeps
                ' that flag when overwritten here. Its parameter names match the insert's one for
                ' one, so a new column has to be added to both SQL strings and to both binding
                ' blocks below.
                Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [GroupMemberID] = @GroupMemberID,[GroupID] = @GroupID,[PupilID] = @PupilID,[Status] = @Status,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[Subject] = @Subject,[Part] = @Part,[PartLevel] = @PartLevel,[MemberNo] = @MemberNo,[Notes] = @Notes,[Booker] = @Booker,[InterestSource] = @InterestSource,[LeaveReason] = @LeaveReason,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[AdditionalInformationXML] = @AdditionalInformationXML,[AdditionalInformationForm] = @AdditionalInformationForm,[Tags] = @Tags,[Debtor] = @Debtor,[ActivityRate] = @ActivityRate,[DiscountCodeID] = @DiscountCodeID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[Subsidy] = @Subsidy,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[VATCode] = @VATCode,[Narrative] = @Narrative,[Experience] = @Experience,[Reason] = @Reason,[InviteAuditionSent] = @InviteAuditionSent,[InviteAuditionApplicant] = @InviteAuditionApplicant,[AuditionApplicant] = @AuditionApplicant,[AuditionApprovedDate] = @AuditionApprovedDate,[ShareContactInfo] = @ShareContactInfo,[LeaveRequestNotificationDate] = @LeaveRequestNotificationDate,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReasonInfo] = @LeaveReasonInfo,[AcademicYear] = @AcademicYear,[OfferDate] = @OfferDate,[AcceptedDate] = @AcceptedDate,[ProgressedFrom] = @ProgressedFrom,[ProgressedNotification] = @ProgressedNotification,[TransferedFrom] = @TransferedFrom,[Term1InvoiceLineID] = @Term1InvoiceLineID,[Term2InvoiceLineID] = @Term2InvoiceLineID,[Term3InvoiceLineID] = @Term3InvoiceLineID,[Term4InvoiceLineID] = @Term4InvoiceLineID,[Term5InvoiceLineID] = @Term5InvoiceLineID,[Term6InvoiceLineID] = @Term6InvoiceLineID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupMemberID]= @GroupMemberID", DB.Connection, Transaction)
                UpdateCommand.CommandType = CommandType.Text
                ' Unlike the update, the insert writes RecordDeleted as the literal 0, so every
                ' newly created row starts with that value whatever the model holds.
                Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([GroupMemberID],[GroupID],[PupilID],[Status],[StartDate],[FinishDate],[Subject],[Part],[PartLevel],[MemberNo],[Notes],[Booker],[InterestSource],[LeaveReason],[ApplicationDateTime],[ApplicationRef],[AdditionalInformationXML],[AdditionalInformationForm],[Tags],[Debtor],[ActivityRate],[DiscountCodeID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Remission],[Subsidy],[DiscountDsc],[Discount],[VATCode],[Narrative],[Experience],[Reason],[InviteAuditionSent],[InviteAuditionApplicant],[AuditionApplicant],[AuditionApprovedDate],[ShareContactInfo],[LeaveRequestNotificationDate],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReasonInfo],[AcademicYear],[OfferDate],[AcceptedDate],[ProgressedFrom],[ProgressedNotification],[TransferedFrom],[Term1InvoiceLineID],[Term2InvoiceLineID],[Term3InvoiceLineID],[Term4InvoiceLineID],[Term5InvoiceLineID],[Term6InvoiceLineID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupMemberID,@GroupID,@PupilID,@Status,@StartDate,@FinishDate,@Subject,@Part,@PartLevel,@MemberNo,@Notes,@Booker,@InterestSource,@LeaveReason,@ApplicationDateTime,@ApplicationRef,@AdditionalInformationXML,@AdditionalInformationForm,@Tags,@Debtor,@ActivityRate,@DiscountCodeID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Remission,@Subsidy,@DiscountDsc,@Discount,@VATCode,@Narrative,@Experience,@Reason,@InviteAuditionSent,@InviteAuditionApplicant,@AuditionApplicant,@AuditionApprovedDate,@ShareContactInfo,@LeaveRequestNotificationDate,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReasonInfo,@AcademicYear,@OfferDate,@AcceptedDate,@ProgressedFrom,@ProgressedNotification,@TransferedFrom,@Term1InvoiceLineID,@Term2InvoiceLineID,@Term3InvoiceLineID,@Term4InvoiceLineID,@Term5InvoiceLineID,@Term6InvoiceLineID,@ModifiedDateTime,@LastSyncDateTime,0)", DB.Connection, Transaction)
                InsertCommand.CommandType = CommandType.Text
                ' The three commands are built once and reused for every record, with only
                ' their parameters changing per record. This Catch handles anything thrown
                ' outside the inner handlers, such as a failure while binding the select
                ' parameter, and returns before Commit.
                Try
                    ' Records are processed strictly in list order, and the first failure returns
                    ' from the method, so models after a failing one are never attempted.
                    For Each GroupMember As GroupMemberModel In GroupMemberModels
                        Dim RecordFound As Boolean = False
                        ' AddWithValue appends to the collection rather than replacing, so without
                        ' this Clear the parameters bound for earlier records would still be
                        ' attached when the next record runs.
                        SelectCommand.Parameters.Clear()
                        ' The ID is bound as the text of its ToString, and the WHERE test compares
                        ' that text. It therefore matches only rows whose ID was stored in the
                        ' same textual form. That holds for rows written by the update and insert
                        ' below, which bind the ID the same way.
                        SelectCommand.Parameters.AddWithValue("@GroupMemberID", GroupMember.GroupMemberID.ToString)
                        Try
                            ' The async reader is awaited, and the Using closes it before the
                            ' update or insert executes on the same connection and transaction.
                            Using Reader As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync()
                                ' The reader is drained rather than tested once, and any returned
                                ' row marks the record as existing. Zero rows leads to the insert
                                ' branch, and one or more leads to the update.
                                While Reader.Read
                                    RecordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A select failure is reported with AdditionalInformation built by
                            ' ProxyHelper.DocumentSQLiteCommand from the failing select. Returning
                            ' here skips Commit, so rows already written for earlier models in
                            ' this call are discarded.
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                            Return Reply
                        End Try
                        If RecordFound Then
                            UpdateCommand.Parameters.Clear()
                            ' Binding happens inside the Try, so a model property that throws
                            ' while being read or converted is reported against the update
                            ' command, just like a failure of the statement itself.
                            Try
                                UpdateCommand.Parameters.AddWithValue("@GroupMemberID", GroupMember.GroupMemberID.ToString)
                                UpdateCommand.Parameters.AddWithValue("@GroupID", GroupMember.GroupID.ToString)
                                ' Optional references and dates go through
                                ' CoreFunctions.SetSQLiteNullable with a "Guid" or "DateTime"
                                ' hint, while fields such as Status, Part and Notes are bound
                                ' directly. A new column should follow the pattern its sibling
                                ' fields of the same kind use, in both branches.
                                UpdateCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(GroupMember.PupilID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Status", GroupMember.Status)
                                UpdateCommand.Parameters.AddWithValue("@StartDate", CoreFunctions.SetSQLiteNullable(GroupMember.StartDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(GroupMember.FinishDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(GroupMember.Subject, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Part", GroupMember.Part)
                                UpdateCommand.Parameters.AddWithValue("@PartLevel", GroupMember.PartLevel)
                                UpdateCommand.Parameters.AddWithValue("@MemberNo", GroupMember.MemberNo)
                                UpdateCommand.Parameters.AddWithValue("@Notes", GroupMember.Notes)
                                UpdateCommand.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(GroupMember.Booker, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(GroupMember.InterestSource, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveReason, "Guid"))
                                ' ApplicationDateTime is formatted directly rather than through
                                ' SetSQLiteNullable, so it is always written as text. ToLocalTime
                                ' converts a Utc value to local time, leaves a Local value alone
                                ' and treats an Unspecified value as UTC. The pattern gives
                                ' 24-hour text with milliseconds, so 3:05:07.042 PM ends in
                                ' "15:05:07.042". Its fixed-width layout makes text order match
                                ' time order.
                                UpdateCommand.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupMember.ApplicationDateTime.ToLocalTime))
                                UpdateCommand.Parameters.AddWithValue("@ApplicationRef", GroupMember.ApplicationRef)
                                UpdateCommand.Parameters.AddWithValue("@AdditionalInformationXML", GroupMember.AdditionalInformationXML)
                                UpdateCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(GroupMember.AdditionalInformationForm, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Tags", GroupMember.Tags)
                                UpdateCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(GroupMember.Debtor, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(GroupMember.ActivityRate, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(GroupMember.DiscountCodeID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(GroupMember.Bursary1, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(GroupMember.Bursary2, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Bursary1Amt", GroupMember.Bursary1Amt)
                                UpdateCommand.Parameters.AddWithValue("@Bursary2Amt", GroupMember.Bursary2Amt)
                                UpdateCommand.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(GroupMember.Remission, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(GroupMember.Subsidy, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@DiscountDsc", GroupMember.DiscountDsc)
                                UpdateCommand.Parameters.AddWithValue("@Discount", GroupMember.Discount)
                                ' VATCode is bound as its ToString text, so the column receives
                                ' the string form of whatever value the model carries.
                                UpdateCommand.Parameters.AddWithValue("@VATCode", GroupMember.VATCode.ToString)
                                UpdateCommand.Parameters.AddWithValue("@Narrative", GroupMember.Narrative)
                                UpdateCommand.Parameters.AddWithValue("@Experience", GroupMember.Experience)
                                UpdateCommand.Parameters.AddWithValue("@Reason", GroupMember.Reason)
                                UpdateCommand.Parameters.AddWithValue("@InviteAuditionSent", CoreFunctions.SetSQLiteNullable(GroupMember.InviteAuditionSent, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@InviteAuditionApplicant", CoreFunctions.SetSQLiteNullable(GroupMember.InviteAuditionApplicant, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@AuditionApplicant", CoreFunctions.SetSQLiteNullable(GroupMember.AuditionApplicant, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@AuditionApprovedDate", CoreFunctions.SetSQLiteNullable(GroupMember.AuditionApprovedDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@ShareContactInfo", GroupMember.ShareContactInfo)
                                UpdateCommand.Parameters.AddWithValue("@LeaveRequestNotificationDate", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveRequestNotificationDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveRequestDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@LeaveRequestInfo", GroupMember.LeaveRequestInfo)
                                UpdateCommand.Parameters.AddWithValue("@LeaveReasonInfo", GroupMember.LeaveReasonInfo)
                                UpdateCommand.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(GroupMember.AcademicYear, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(GroupMember.OfferDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@AcceptedDate", CoreFunctions.SetSQLiteNullable(GroupMember.AcceptedDate, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@ProgressedFrom", CoreFunctions.SetSQLiteNullable(GroupMember.ProgressedFrom, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@ProgressedNotification", CoreFunctions.SetSQLiteNullable(GroupMember.ProgressedNotification, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@TransferedFrom", CoreFunctions.SetSQLiteNullable(GroupMember.TransferedFrom, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term1InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term1InvoiceLineID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term2InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term2InvoiceLineID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term3InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term3InvoiceLineID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term4InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term4InvoiceLineID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term5InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term5InvoiceLineID, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@Term6InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term6InvoiceLineID, "Guid"))
                                ' Both timestamps are chosen from the single RecordInSync
                                ' argument, so one call cannot mix synced and locally edited rows;
                                ' writing both kinds takes two calls.
                                If RecordInSync Then
                                    ' Clearing ModifiedDateTime and stamping LastSyncDateTime with
                                    ' the current local time are paired, so a row written this way
                                    ' carries a sync time but no modification time.
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    ' For a local edit, the current time goes into
                                    ' ModifiedDateTime while LastSyncDateTime is copied from the
                                    ' model. Unlike ApplicationDateTime, it gets no ToLocalTime,
                                    ' so it is written in whatever kind the model holds.
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupMember.LastSyncDateTime))
                                End If
                                ' The affected-row count is not checked, because the select just
                                ' above has already found a row with this ID in the same
                                ' transaction.
                                Await UpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return Reply
                            End Try
                        Else
                            Try
                                ' Here Clear sits inside the Try, unlike the update branch where
                                ' it precedes it. Either way, the insert parameters are rebuilt
                                ' from scratch for each record.
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@GroupMemberID", GroupMember.GroupMemberID.ToString)
                                InsertCommand.Parameters.AddWithValue("@GroupID", GroupMember.GroupID.ToString)
                                InsertCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(GroupMember.PupilID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Status", GroupMember.Status)
                                InsertCommand.Parameters.AddWithValue("@StartDate", CoreFunctions.SetSQLiteNullable(GroupMember.StartDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(GroupMember.FinishDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(GroupMember.Subject, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Part", GroupMember.Part)
                                InsertCommand.Parameters.AddWithValue("@PartLevel", GroupMember.PartLevel)
                                InsertCommand.Parameters.AddWithValue("@MemberNo", GroupMember.MemberNo)
                                InsertCommand.Parameters.AddWithValue("@Notes", GroupMember.Notes)
                                InsertCommand.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(GroupMember.Booker, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(GroupMember.InterestSource, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveReason, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupMember.ApplicationDateTime.ToLocalTime))
                                InsertCommand.Parameters.AddWithValue("@ApplicationRef", GroupMember.ApplicationRef)
                                InsertCommand.Parameters.AddWithValue("@AdditionalInformationXML", GroupMember.AdditionalInformationXML)
                                InsertCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(GroupMember.AdditionalInformationForm, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Tags", GroupMember.Tags)
                                InsertCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(GroupMember.Debtor, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(GroupMember.ActivityRate, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(GroupMember.DiscountCodeID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(GroupMember.Bursary1, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(GroupMember.Bursary2, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Bursary1Amt", GroupMember.Bursary1Amt)
                                InsertCommand.Parameters.AddWithValue("@Bursary2Amt", GroupMember.Bursary2Amt)
                                InsertCommand.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(GroupMember.Remission, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(GroupMember.Subsidy, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@DiscountDsc", GroupMember.DiscountDsc)
                                InsertCommand.Parameters.AddWithValue("@Discount", GroupMember.Discount)
                                InsertCommand.Parameters.AddWithValue("@VATCode", GroupMember.VATCode.ToString)
                                InsertCommand.Parameters.AddWithValue("@Narrative", GroupMember.Narrative)
                                InsertCommand.Parameters.AddWithValue("@Experience", GroupMember.Experience)
                                InsertCommand.Parameters.AddWithValue("@Reason", GroupMember.Reason)
                                InsertCommand.Parameters.AddWithValue("@InviteAuditionSent", CoreFunctions.SetSQLiteNullable(GroupMember.InviteAuditionSent, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@InviteAuditionApplicant", CoreFunctions.SetSQLiteNullable(GroupMember.InviteAuditionApplicant, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@AuditionApplicant", CoreFunctions.SetSQLiteNullable(GroupMember.AuditionApplicant, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@AuditionApprovedDate", CoreFunctions.SetSQLiteNullable(GroupMember.AuditionApprovedDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@ShareContactInfo", GroupMember.ShareContactInfo)
                                InsertCommand.Parameters.AddWithValue("@LeaveRequestNotificationDate", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveRequestNotificationDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(GroupMember.LeaveRequestDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@LeaveRequestInfo", GroupMember.LeaveRequestInfo)
                                InsertCommand.Parameters.AddWithValue("@LeaveReasonInfo", GroupMember.LeaveReasonInfo)
                                InsertCommand.Parameters.AddWithValue("@AcademicYear", CoreFunctions.SetSQLiteNullable(GroupMember.AcademicYear, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@OfferDate", CoreFunctions.SetSQLiteNullable(GroupMember.OfferDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@AcceptedDate", CoreFunctions.SetSQLiteNullable(GroupMember.AcceptedDate, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@ProgressedFrom", CoreFunctions.SetSQLiteNullable(GroupMember.ProgressedFrom, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@ProgressedNotification", CoreFunctions.SetSQLiteNullable(GroupMember.ProgressedNotification, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@TransferedFrom", CoreFunctions.SetSQLiteNullable(GroupMember.TransferedFrom, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term1InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term1InvoiceLineID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term2InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term2InvoiceLineID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term3InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term3InvoiceLineID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term4InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term4InvoiceLineID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term5InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term5InvoiceLineID, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@Term6InvoiceLineID", CoreFunctions.SetSQLiteNullable(GroupMember.Term6InvoiceLineID, "Guid"))
                                ' Same timestamp rule as the update branch, so for a given
                                ' RecordInSync value an inserted row and an overwritten row are
                                ' stamped identically.
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", GroupMember.LastSyncDateTime))
                                End If
                                ' A failure here ends the batch through the Catch below, and rows
                                ' written for earlier models in this call are not kept because
                                ' Commit is never reached.
                                Await InsertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' An insert failure also returns before Commit, so the whole
                                ' batch is rolled back when the transaction is disposed.
                                Reply.Success = False
                                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return Reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Every inner Try returns on its own, so this outer handler sees only
                    ' exceptions raised outside them, such as binding the select parameter or
                    ' advancing the list's enumerator. Its AdditionalInformation carries the
                    ' connection string instead of a command description.
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                    Reply.ErrorContext.AdditionalInformation = "Connection String : " & DB.Connection.ConnectionString
                    Return Reply
                End Try
                ' Commit runs only when no failure occurred. The Return paths above skip it.
                Transaction.Commit()
            End Using
        End Using
        ' On success Reply is returned as its constructor left it, since this method sets no field
        ' on that path. The value of Success here therefore comes from ServerReplyContext's own
        ' defaults.
        Return Reply
    End Function

End Class
