' Writes a batch of exam session applicant models to a local SQLite table as an upsert inside one
' transaction. For each model it first looks the key up with a select, then binds every column
' onto a reused update or insert command and runs it. A flag from the caller decides whether rows
' are stamped as just synchronised or as locally modified. The first failure stops the batch and
' returns an error reply without committing, so disposing the transaction rolls back the batch's
' earlier writes. Only a run that gets through every model reaches the commit.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite


Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' RecordInSync picks the pair of timestamps written on every row, and the models are processed
    ''' in list order. The returned reply carries Success False and an error context from the first
    ''' failure; a run that commits returns the reply without changing it.
    ''' </summary>
    Public Async Function UpdateExamSessionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionApplicantModels As List(Of ExamSessionApplicantModel)) As Task(Of ServerReplyContext)
        ' The same reply object is returned on every path, and only the failure branches change
        ' it.
        Dim reply As New ServerReplyContext
        ' The table name is spliced into the SQL text because SQLite parameters can stand only for
        ' values, not identifiers.
        Dim cTableName = "tblExamSessionApplicant"

        ' With UseMasterDatabase set, every command here targets tblExamSessionApplicantMaster
        ' instead of tblExamSessionApplicant.
        If Me.UseMasterDatabase Then
            cTableName = cTableName & "Master"
        End If

        ' The connection and the transaction are both disposed at the end of these blocks. An
        ' early Return inside skips the Commit, so disposal rolls back every update and insert
        ' already done in this batch.
        Using CurrentDBL As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so the database
            ' lock is taken at the first read or write rather than when the transaction starts.
            ' All three commands are bound to this transaction, which also lets a later model's
            ' lookup see a row inserted for an earlier one.
            Using transaction = CurrentDBL.Connection.BeginTransaction(True)
                Try
                    ' This is the existence probe. It selects only the key column for the given
                    ' key, and the reader is used just to tell whether any row came back.
                    Dim sqlCheckCommand As New SqliteCommand($"Select [ExamSessionApplicant] from {cTableName} where ExamSessionApplicant = @ExamSessionApplicant", CurrentDBL.Connection, transaction)
                    sqlCheckCommand.CommandType = CommandType.Text

                    ' Reset at the top of each iteration so one model's lookup result is never
                    ' carried into the next model's decision.
                    Dim exist As Boolean = False
                    ' The update rewrites every data column for the matched key, including the key
                    ' itself with its own value. It leaves RecordDeleted untouched, so an existing
                    ' row keeps whatever deletion flag it already had.
                    Dim sqlInsertString As String = $"Update {cTableName} Set [ExamSessionApplicant] = @ExamSessionApplicant,[ExamSession] = @ExamSession,[PupilID] = @PupilID,[Debtor] = @Debtor,[Booker] = @Booker,[InvoiceTransID] = @InvoiceTransID,[Status] = @Status,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[DiscountCodeID] = @DiscountCodeID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[InterestSource] = @InterestSource,[AdditionalInformationXML] = @AdditionalInformationXML,[AdditionalInformationForm] = @AdditionalInformationForm,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReason] = @LeaveReason,[LeaveReasonInfo] = @LeaveReasonInfo,[FinishDate] = @FinishDate,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[ExamTime] = @ExamTime,[ExamCentre] = @ExamCentre,[UnavailableDates] = @UnavailableDates,[TeacherGivenPermission] = @TeacherGivenPermission,[ApplicantsTeacherName] = @ApplicantsTeacherName,[ApplicantsTeacherEmail] = @ApplicantsTeacherEmail,[PrerequisiteResult] = @PrerequisiteResult,[PrerequisiteDate] = @PrerequisiteDate,[Subject] = @Subject,[Notes] = @Notes,[ExamSessionGrade] = @ExamSessionGrade,[AccompanistRequired] = @AccompanistRequired,[AccompanistCost] = @AccompanistCost,[Tags] = @Tags,[ExamSessionTimeSlot] = @ExamSessionTimeSlot,[Remission] = @Remission,[Subsidy] = @Subsidy,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[VATCode] = @VATCode,[Narrative] = @Narrative,[CertificateRequired] = @CertificateRequired,[CertificateCost] = @CertificateCost,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSessionApplicant]= @ExamSessionApplicant"
                    Dim sqlUpdateCommand As New SqliteCommand(sqlInsertString, CurrentDBL.Connection, transaction)
                    sqlUpdateCommand.CommandType = CommandType.Text
                    ' The same string variable is reused for the insert text after the update
                    ' command has been given its copy. New rows always start with RecordDeleted =
                    ' 0, written as a literal rather than a parameter. The column list and the
                    ' values list must stay in the same order.
                    sqlInsertString = $"Insert into {cTableName}([ExamSessionApplicant],[ExamSession],[PupilID],[Debtor],[Booker],[InvoiceTransID],[Status],[ApplicationDateTime],[ApplicationRef],[DiscountCodeID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[InterestSource],[AdditionalInformationXML],[AdditionalInformationForm],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[ChangeRequestDate],[ChangeRequestInfo],[ExamTime],[ExamCentre],[UnavailableDates],[TeacherGivenPermission],[ApplicantsTeacherName],[ApplicantsTeacherEmail],[PrerequisiteResult],[PrerequisiteDate],[Subject],[Notes],[ExamSessionGrade],[AccompanistRequired],[AccompanistCost],[Tags],[ExamSessionTimeSlot],[Remission],[Subsidy],[DiscountDsc],[Discount],[VATCode],[Narrative],[CertificateRequired],[CertificateCost],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSessionApplicant,@ExamSession,@PupilID,@Debtor,@Booker,@InvoiceTransID,@Status,@ApplicationDateTime,@ApplicationRef,@DiscountCodeID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@InterestSource,@AdditionalInformationXML,@AdditionalInformationForm,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReason,@LeaveReasonInfo,@FinishDate,@ChangeRequestDate,@ChangeRequestInfo,@ExamTime,@ExamCentre,@UnavailableDates,@TeacherGivenPermission,@ApplicantsTeacherName,@ApplicantsTeacherEmail,@PrerequisiteResult,@PrerequisiteDate,@Subject,@Notes,@ExamSessionGrade,@AccompanistRequired,@AccompanistCost,@Tags,@ExamSessionTimeSlot,@Remission,@Subsidy,@DiscountDsc,@Discount,@VATCode,@Narrative,@CertificateRequired,@CertificateCost,@ModifiedDateTime,@LastSyncDateTime,0)"
                    Dim sqlInsertCommand As New SqliteCommand(sqlInsertString, CurrentDBL.Connection, transaction)
                    sqlInsertCommand.CommandType = CommandType.Text

                    ' An empty list skips the loop and commits an empty transaction. If the list
                    ' holds the same key twice, the first occurrence inserts and the second finds
                    ' that row through the shared transaction and updates it, so the later model's
                    ' values win.
                    For Each mdl In ExamSessionApplicantModels
                        exist = False
                        ' The commands are built once and reused across the loop, so their
                        ' parameters are cleared before each model and only that model's values
                        ' are bound.
                        sqlCheckCommand.Parameters.Clear()
                        ' The key is stored as its ToString text. A Nothing model fails here,
                        ' outside the inner Try, so the outer Catch handles it.
                        sqlCheckCommand.Parameters.AddWithValue("@ExamSessionApplicant", mdl.ExamSessionApplicant.ToString)
                        Try
                            ' Any returned row sets exist, and several matching rows still count
                            ' only as found. The reader is closed at the end of this block, before
                            ' the update or insert runs on the same connection.
                            Using sqrReader As SqliteDataReader = Await sqlCheckCommand.ExecuteReaderAsync
                                Do While sqrReader.Read
                                    exist = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole batch. The reply records the
                            ' exception with this method's name and a description of the check
                            ' command, and the Return skips Commit.
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCheckCommand)
                            Return reply
                        End Try
                        ' A row already exists for this key, so its columns are overwritten in
                        ' place.
                        If exist Then
                            sqlUpdateCommand.Parameters.Clear()
                            Try
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamSessionApplicant", mdl.ExamSessionApplicant.ToString)
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamSession", mdl.ExamSession.ToString)
                                ' Optional identifiers go through SetSQLiteNullable with the type
                                ' name "Guid". The required keys, ExamSessionApplicant and
                                ' ExamSession, are converted with ToString directly.
                                sqlUpdateCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(mdl.PupilID, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(mdl.Debtor, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(mdl.Booker, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(mdl.InvoiceTransID, "Guid"))
                                ' Status, amounts, flags and free-text fields are bound with the
                                ' model's values as they are, and the provider chooses how to
                                ' store each one.
                                sqlUpdateCommand.Parameters.AddWithValue("@Status", mdl.Status)
                                ' ApplicationDateTime is converted to local time and then written
                                ' as text in yyyy-MM-dd HH:mm:ss.fff form. Values in this form
                                ' sort correctly as text and keep milliseconds.
                                sqlUpdateCommand.Parameters.AddWithValue("@ApplicationDateTime", $"{mdl.ApplicationDateTime.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                sqlUpdateCommand.Parameters.AddWithValue("@ApplicationRef", mdl.ApplicationRef)
                                sqlUpdateCommand.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(mdl.DiscountCodeID, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(mdl.Bursary1, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(mdl.Bursary2, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Bursary1Amt", mdl.Bursary1Amt)
                                sqlUpdateCommand.Parameters.AddWithValue("@Bursary2Amt", mdl.Bursary2Amt)
                                sqlUpdateCommand.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(mdl.InterestSource, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@AdditionalInformationXML", mdl.AdditionalInformationXML)
                                sqlUpdateCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(mdl.AdditionalInformationForm, "Guid"))
                                ' Optional dates go through SetSQLiteNullable with "DateTime"
                                ' instead of the fixed text format used for ApplicationDateTime.
                                sqlUpdateCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(mdl.LeaveRequestDate, "DateTime"))
                                sqlUpdateCommand.Parameters.AddWithValue("@LeaveRequestInfo", mdl.LeaveRequestInfo)
                                sqlUpdateCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(mdl.LeaveReason, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@LeaveReasonInfo", mdl.LeaveReasonInfo)
                                sqlUpdateCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(mdl.FinishDate, "DateTime"))
                                sqlUpdateCommand.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(mdl.ChangeRequestDate, "DateTime"))
                                sqlUpdateCommand.Parameters.AddWithValue("@ChangeRequestInfo", mdl.ChangeRequestInfo)
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamTime", CoreFunctions.SetSQLiteNullable(mdl.ExamTime, "DateTime"))
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamCentre", CoreFunctions.SetSQLiteNullable(mdl.ExamCentre, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@UnavailableDates", mdl.UnavailableDates)
                                sqlUpdateCommand.Parameters.AddWithValue("@TeacherGivenPermission", mdl.TeacherGivenPermission)
                                sqlUpdateCommand.Parameters.AddWithValue("@ApplicantsTeacherName", mdl.ApplicantsTeacherName)
                                sqlUpdateCommand.Parameters.AddWithValue("@ApplicantsTeacherEmail", mdl.ApplicantsTeacherEmail)
                                sqlUpdateCommand.Parameters.AddWithValue("@PrerequisiteResult", mdl.PrerequisiteResult)
                                ' PrerequisiteDate is bound as the model's value, without
                                ' SetSQLiteNullable and without the text format used for
                                ' ApplicationDateTime.
                                sqlUpdateCommand.Parameters.AddWithValue("@PrerequisiteDate", mdl.PrerequisiteDate)
                                sqlUpdateCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(mdl.Subject, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Notes", mdl.Notes)
                                ' The grade, and VATCode further down, are stored as their
                                ' ToString text.
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamSessionGrade", mdl.ExamSessionGrade.ToString)
                                sqlUpdateCommand.Parameters.AddWithValue("@AccompanistRequired", mdl.AccompanistRequired)
                                sqlUpdateCommand.Parameters.AddWithValue("@AccompanistCost", mdl.AccompanistCost)
                                sqlUpdateCommand.Parameters.AddWithValue("@Tags", mdl.Tags)
                                sqlUpdateCommand.Parameters.AddWithValue("@ExamSessionTimeSlot", CoreFunctions.SetSQLiteNullable(mdl.ExamSessionTimeSlot, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(mdl.Remission, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(mdl.Subsidy, "Guid"))
                                sqlUpdateCommand.Parameters.AddWithValue("@DiscountDsc", mdl.DiscountDsc)
                                sqlUpdateCommand.Parameters.AddWithValue("@Discount", mdl.Discount)
                                sqlUpdateCommand.Parameters.AddWithValue("@VATCode", mdl.VATCode.ToString)
                                sqlUpdateCommand.Parameters.AddWithValue("@Narrative", mdl.Narrative)
                                sqlUpdateCommand.Parameters.AddWithValue("@CertificateRequired", mdl.CertificateRequired)
                                sqlUpdateCommand.Parameters.AddWithValue("@CertificateCost", mdl.CertificateCost)
                                ' With RecordInSync True the row is marked as matching the server:
                                ' ModifiedDateTime is cleared to NULL and LastSyncDateTime is set
                                ' to the current local clock. With False the pair swaps roles:
                                ' ModifiedDateTime gets the current clock and LastSyncDateTime
                                ' keeps the model's own value. For example, a save at 10:15 after
                                ' a sync at 09:00 writes Modified 10:15 and LastSync 09:00.
                                If RecordInSync Then
                                    sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Unlike ApplicationDateTime, the model's LastSyncDateTime is
                                    ' formatted without ToLocalTime, so its clock value is written
                                    ' as it is held.
                                    sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The affected-row count is not checked. The earlier probe in the
                                ' same transaction is what shows the Where clause has a row to
                                ' match.
                                Await sqlUpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' On failure the reply gets the exception and a description of the
                                ' update command with its bound values, and the Return ends the
                                ' batch before Commit.
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdateCommand)
                                Return reply
                            End Try
                        Else

                            ' In this branch the Clear call sits inside the Try, so a failure
                            ' while resetting the parameters is reported with the insert command's
                            ' description.
                            Try
                                sqlInsertCommand.Parameters.Clear()
                                ' Parameter binding matches the update branch field for field, so
                                ' a model is stored the same way whether its row is new or
                                ' existing.
                                sqlInsertCommand.Parameters.AddWithValue("@ExamSessionApplicant", mdl.ExamSessionApplicant.ToString)
                                sqlInsertCommand.Parameters.AddWithValue("@ExamSession", mdl.ExamSession.ToString)
                                sqlInsertCommand.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(mdl.PupilID, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(mdl.Debtor, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(mdl.Booker, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(mdl.InvoiceTransID, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Status", mdl.Status)
                                sqlInsertCommand.Parameters.AddWithValue("@ApplicationDateTime", $"{mdl.ApplicationDateTime.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                sqlInsertCommand.Parameters.AddWithValue("@ApplicationRef", mdl.ApplicationRef)
                                sqlInsertCommand.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(mdl.DiscountCodeID, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(mdl.Bursary1, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(mdl.Bursary2, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Bursary1Amt", mdl.Bursary1Amt)
                                sqlInsertCommand.Parameters.AddWithValue("@Bursary2Amt", mdl.Bursary2Amt)
                                sqlInsertCommand.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(mdl.InterestSource, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@AdditionalInformationXML", mdl.AdditionalInformationXML)
                                sqlInsertCommand.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(mdl.AdditionalInformationForm, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(mdl.LeaveRequestDate, "DateTime"))
                                sqlInsertCommand.Parameters.AddWithValue("@LeaveRequestInfo", mdl.LeaveRequestInfo)
                                sqlInsertCommand.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(mdl.LeaveReason, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@LeaveReasonInfo", mdl.LeaveReasonInfo)
                                sqlInsertCommand.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(mdl.FinishDate, "DateTime"))
                                sqlInsertCommand.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(mdl.ChangeRequestDate, "DateTime"))
                                sqlInsertCommand.Parameters.AddWithValue("@ChangeRequestInfo", mdl.ChangeRequestInfo)
                                sqlInsertCommand.Parameters.AddWithValue("@ExamTime", CoreFunctions.SetSQLiteNullable(mdl.ExamTime, "DateTime"))
                                sqlInsertCommand.Parameters.AddWithValue("@ExamCentre", CoreFunctions.SetSQLiteNullable(mdl.ExamCentre, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@UnavailableDates", mdl.UnavailableDates)
                                sqlInsertCommand.Parameters.AddWithValue("@TeacherGivenPermission", mdl.TeacherGivenPermission)
                                sqlInsertCommand.Parameters.AddWithValue("@ApplicantsTeacherName", mdl.ApplicantsTeacherName)
                                sqlInsertCommand.Parameters.AddWithValue("@ApplicantsTeacherEmail", mdl.ApplicantsTeacherEmail)
                                sqlInsertCommand.Parameters.AddWithValue("@PrerequisiteResult", mdl.PrerequisiteResult)
                                sqlInsertCommand.Parameters.AddWithValue("@PrerequisiteDate", mdl.PrerequisiteDate)
                                sqlInsertCommand.Parameters.AddWithValue("@Subject", CoreFunctions.SetSQLiteNullable(mdl.Subject, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Notes", mdl.Notes)
                                sqlInsertCommand.Parameters.AddWithValue("@ExamSessionGrade", mdl.ExamSessionGrade.ToString)
                                sqlInsertCommand.Parameters.AddWithValue("@AccompanistRequired", mdl.AccompanistRequired)
                                sqlInsertCommand.Parameters.AddWithValue("@AccompanistCost", mdl.AccompanistCost)
                                sqlInsertCommand.Parameters.AddWithValue("@Tags", mdl.Tags)
                                sqlInsertCommand.Parameters.AddWithValue("@ExamSessionTimeSlot", CoreFunctions.SetSQLiteNullable(mdl.ExamSessionTimeSlot, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(mdl.Remission, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(mdl.Subsidy, "Guid"))
                                sqlInsertCommand.Parameters.AddWithValue("@DiscountDsc", mdl.DiscountDsc)
                                sqlInsertCommand.Parameters.AddWithValue("@Discount", mdl.Discount)
                                sqlInsertCommand.Parameters.AddWithValue("@VATCode", mdl.VATCode.ToString)
                                sqlInsertCommand.Parameters.AddWithValue("@Narrative", mdl.Narrative)
                                sqlInsertCommand.Parameters.AddWithValue("@CertificateRequired", mdl.CertificateRequired)
                                sqlInsertCommand.Parameters.AddWithValue("@CertificateCost", mdl.CertificateCost)
                                ' The same RecordInSync rule as in the update branch applies, so
                                ' new and existing rows get identical timestamp handling.
                                If RecordInSync Then
                                    sqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' The new row is visible to later probes in this loop because
                                ' every command shares the transaction.
                                Await sqlInsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsertCommand)
                                Return reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler receives failures the per-command handlers do not cover,
                    ' such as a Nothing model or an error while binding the lookup key.
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This handler cannot name one failing command, so the extra information
                    ' records the connection's connection string instead of a command description.
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & CurrentDBL.Connection.ConnectionString
                    Return reply
                End Try
                ' Commit is reached only when every model has been written. It sits outside the
                ' Try, so an exception thrown by Commit goes to the caller instead of becoming an
                ' error reply.
                transaction.Commit()
            End Using
        End Using

        ' After a commit the reply goes back exactly as it was constructed.
        Return reply
    End Function
End Class
