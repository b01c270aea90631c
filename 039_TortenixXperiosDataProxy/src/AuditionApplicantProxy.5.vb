' Writes a batch of AuditionApplicantModel records into the applicant table of a local SQLite
' database, inserting rows that are new and overwriting rows that already exist, all inside one
' transaction. UseMasterDatabase, inherited from the base proxy, chooses between the plain table
' and its Master counterpart. For each model the method runs a key lookup, then binds every column
' onto either a reused update command or a reused insert command. The RecordInSync flag decides
' how the ModifiedDateTime and LastSyncDateTime stamps are written. Any failure stops the loop and
' returns a ServerReplyContext carrying an ErrorContext, and only a complete pass reaches Commit.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class AuditionApplicantProxy
	Inherits TortenixBaseProxy

    ''' <summary>
    ''' Upserts each model in list order and returns the reply. Success is assigned only on the
    ''' failure paths, where it is set to False, so a completed run returns the reply exactly as it
    ''' was constructed. An empty list runs no commands, commits an empty transaction and returns
    ''' that same untouched reply.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantListToSyncAsync(RecordInSync As Boolean, AuditionApplicantModels As List(Of AuditionApplicantModel)) As Task(Of ServerReplyContext)

        ' One reply object is shared by every error path. Each catch fills it in and returns it at
        ' once, so at most one error is ever reported per call.
        Dim ReturnValue As New ServerReplyContext

        ' The table name is spliced into the SQL text because SQL parameters can carry only
        ' values, not identifiers such as table names.
        Dim TableName As String = "tblAuditionApplicant"
        ' With UseMasterDatabase set, the name becomes tblAuditionApplicantMaster, and all three
        ' commands below then target that table.
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' The connection is disposed when the method leaves this block on every path, including
        ' the early returns from the catch blocks.
        Using dbConn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True starts a deferred transaction, so locks are
            ' taken when a statement first touches the database rather than immediately. All three
            ' commands are enlisted in this transaction, which lets the lookup see rows inserted
            ' earlier in the same batch.
            Using dbTransaction = dbConn.Connection.BeginTransaction(True)
                ' Existence probe keyed on AuditionApplicant. Only whether a row comes back
                ' matters, not what it contains. The three commands are built once and reused for
                ' every model, with their parameters cleared and rebound on each pass.
                Dim SqliteCMD_Check As New SqliteCommand("Select [AuditionApplicant] from " & TableName & " where AuditionApplicant = @AuditionApplicant", dbConn.Connection, dbTransaction)
                SqliteCMD_Check.CommandType = CommandType.Text

                ' Rewrites every listed column of the matched row, including the key, which is set
                ' to its own value. RecordDeleted is not in the SET list, so an existing row keeps
                ' whatever deleted flag it already has.
                Dim SqliteCMD_Update As New SqliteCommand("Update " & TableName & " Set " &
                                                            "[AuditionApplicant] = @AuditionApplicant," &
                                                            "[Audition] = @Audition," &
                                                            "[PupilID] = @PupilID," &
                                                            "[Debtor] = @Debtor," &
                                                            "[Booker] = @Booker," &
                                                            "[InvoiceTransID] = @InvoiceTransID," &
                                                            "[Status] = @Status," &
                                                            "[Experience] = @Experience," &
                                                            "[Reason] = @Reason," &
                                                            "[ApplicationDateTime] = @ApplicationDateTime," &
                                                            "[ApplicationRef] = @ApplicationRef," &
                                                            "[DiscountCodeID] = @DiscountCodeID," &
                                                            "[Bursary1] = @Bursary1," &
                                                            "[Bursary2] = @Bursary2," &
                                                            "[Bursary1Amt] = @Bursary1Amt," &
                                                            "[Bursary2Amt] = @Bursary2Amt," &
                                                            "[VATCode] = @VATCode," &
                                                            "[InterestSource] = @InterestSource," &
                                                            "[AdditionalInformationForm] = @AdditionalInformationForm," &
                                                            "[AdditionalInformationXML] = @AdditionalInformationXML," &
                                                            "[AuditionResultXML] = @AuditionResultXML," &
                                                            "[LeaveRequestDate] = @LeaveRequestDate," &
                                                            "[LeaveRequestInfo] = @LeaveRequestInfo," &
                                                            "[LeaveReason] = @LeaveReason," &
                                                            "[LeaveReasonInfo] = @LeaveReasonInfo," &
                                                            "[FinishDate] = @FinishDate," &
                                                            "[ChangeRequestDate] = @ChangeRequestDate," &
                                                            "[ChangeRequestInfo] = @ChangeRequestInfo," &
                                                            "[Tags] = @Tags," &
                                                            "[Remission] = @Remission," &
                                                            "[Subsidy] = @Subsidy," &
                                                            "[DiscountDsc] = @DiscountDsc," &
                                                            "[Discount] = @Discount," &
                                                            "[Narrative] = @Narrative," &
                                                            "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                            "[LastSyncDateTime] = @LastSyncDateTime Where  [AuditionApplicant]= @AuditionApplicant", dbConn.Connection, dbTransaction)
                SqliteCMD_Update.CommandType = CommandType.Text

                ' The column list and the values list run in the same order and must stay aligned
                ' whenever a column is added. RecordDeleted is written as the literal 0, so every
                ' newly inserted row starts out as not deleted.
                Dim SqliteCMD_Insert As New SqliteCommand("Insert into " & TableName & "(" &
                                                            "[AuditionApplicant]," &
                                                            "[Audition]," &
                                                            "[PupilID]," &
                                                            "[Debtor]," &
                                                            "[Booker]," &
                                                            "[InvoiceTransID]," &
                                                            "[Status]," &
                                                            "[Experience]," &
                                                            "[Reason]," &
                                                            "[ApplicationDateTime]," &
                                                            "[ApplicationRef]," &
                                                            "[DiscountCodeID]," &
                                                            "[Bursary1]," &
                                                            "[Bursary2]," &
                                                            "[Bursary1Amt]," &
                                                            "[Bursary2Amt]," &
                                                            "[VATCode]," &
                                                            "[InterestSource]," &
                                                            "[AdditionalInformationForm]," &
                                                            "[AdditionalInformationXML]," &
                                                            "[AuditionResultXML]," &
                                                            "[LeaveRequestDate]," &
                                                            "[LeaveRequestInfo]," &
                                                            "[LeaveReason]," &
                                                            "[LeaveReasonInfo]," &
                                                            "[FinishDate]," &
                                                            "[ChangeRequestDate]," &
                                                            "[ChangeRequestInfo]," &
                                                            "[Tags]," &
                                                            "[Remission]," &
                                                            "[Subsidy]," &
                                                            "[DiscountDsc]," &
                                                            "[Discount]," &
                                                            "[Narrative]," &
                                                            "[ModifiedDateTime]," &
                                                            "[LastSyncDateTime]," &
                                                            "[RecordDeleted]) values " &
                                                            "(@AuditionApplicant," &
                                                            "@Audition," &
                                                            "@PupilID," &
                                                            "@Debtor," &
                                                            "@Booker," &
                                                            "@InvoiceTransID," &
                                                            "@Status," &
                                                            "@Experience," &
                                                            "@Reason," &
                                                            "@ApplicationDateTime," &
                                                            "@ApplicationRef," &
                                                            "@DiscountCodeID," &
                                                            "@Bursary1," &
                                                            "@Bursary2," &
                                                            "@Bursary1Amt," &
                                                            "@Bursary2Amt," &
                                                            "@VATCode," &
                                                            "@InterestSource," &
                                                            "@AdditionalInformationForm," &
                                                            "@AdditionalInformationXML," &
                                                            "@AuditionResultXML," &
                                                            "@LeaveRequestDate," &
                                                            "@LeaveRequestInfo," &
                                                            "@LeaveReason," &
                                                            "@LeaveReasonInfo," &
                                                            "@FinishDate," &
                                                            "@ChangeRequestDate," &
                                                            "@ChangeRequestInfo," &
                                                            "@Tags," &
                                                            "@Remission," &
                                                            "@Subsidy," &
                                                            "@DiscountDsc," &
                                                            "@Discount," &
                                                            "@Narrative," &
                                                            "@ModifiedDateTime," &
                                                            "@LastSyncDateTime," &
                                                            "0)", dbConn.Connection, dbTransaction)
                SqliteCMD_Insert.CommandType = CommandType.Text

                Try
                    ' Models are processed strictly in list order. If the list holds the same
                    ' AuditionApplicant twice, the first pass inserts it. The second pass then
                    ' finds that uncommitted row through the shared transaction and updates it, so
                    ' the later model's values win.
                    For Each sModel As AuditionApplicantModel In AuditionApplicantModels

                        ' The flag is reset for each model so that a hit on an earlier model
                        ' cannot carry over to the next one.
                        Dim _found As Boolean = False

                        ' Because the command object is reused, the collection must be cleared
                        ' first. Otherwise another @AuditionApplicant parameter would accumulate
                        ' on every pass.
                        SqliteCMD_Check.Parameters.Clear()
                        ' The key is bound as its ToString text, the same way both write commands
                        ' bind it, so lookups and writes agree on the stored form.
                        SqliteCMD_Check.Parameters.AddWithValue("@AuditionApplicant", sModel.AuditionApplicant.ToString)
                        Try
                            ' The loop only drains the reader, setting the flag if any row is
                            ' returned. The Using closes the reader before the update or insert
                            ' runs on the same connection.
                            Using sdtr As SqliteDataReader = Await SqliteCMD_Check.ExecuteReaderAsync
                                Do While sdtr.Read
                                    _found = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ' The error context records the exception together with the method
                            ' obtained by reflection. AdditionalInformation is built from the
                            ' check command by ProxyHelper.DocumentSQLiteCommand, which ties the
                            ' error to the lookup statement.
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD_Check)
                            Return ReturnValue
                        End Try

                        ' A found row takes the update path, and anything else takes the insert
                        ' path. Both paths bind the same 36 named values from the model; the
                        ' insert adds only the literal RecordDeleted.
                        If _found Then
                            'Update
                            SqliteCMD_Update.Parameters.Clear()
                            Try
                                SqliteCMD_Update.Parameters.AddWithValue("@AuditionApplicant", sModel.AuditionApplicant.ToString)
                                SqliteCMD_Update.Parameters.AddWithValue("@Audition", sModel.Audition.ToString)
                                ' Optional references and dates go through
                                ' CoreFunctions.SetSQLiteNullable with a "Guid" or "DateTime" tag.
                                ' Plain fields such as Status, Reason or the XML columns are bound
                                ' directly, as the model holds them.
                                SqliteCMD_Update.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(sModel.PupilID, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(sModel.Debtor, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(sModel.Booker, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(sModel.InvoiceTransID, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Status", sModel.Status)
                                SqliteCMD_Update.Parameters.AddWithValue("@Experience", sModel.Experience)
                                SqliteCMD_Update.Parameters.AddWithValue("@Reason", sModel.Reason)
                                ' ApplicationDateTime is converted with ToLocalTime and then
                                ' written as fixed-width text in yyyy-MM-dd HH:mm:ss.fff form. For
                                ' example, a value whose local time is 14:05:09.123 is stored
                                ' ending in " 14:05:09.123". Text in this shape sorts in time
                                ' order when compared as strings.
                                SqliteCMD_Update.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", sModel.ApplicationDateTime.ToLocalTime))
                                SqliteCMD_Update.Parameters.AddWithValue("@ApplicationRef", sModel.ApplicationRef)
                                SqliteCMD_Update.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(sModel.DiscountCodeID, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(sModel.Bursary1, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(sModel.Bursary2, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Bursary1Amt", sModel.Bursary1Amt)
                                SqliteCMD_Update.Parameters.AddWithValue("@Bursary2Amt", sModel.Bursary2Amt)
                                ' Unlike the references passed through SetSQLiteNullable, VATCode
                                ' is bound as its ToString text.
                                SqliteCMD_Update.Parameters.AddWithValue("@VATCode", sModel.VATCode.ToString)
                                SqliteCMD_Update.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(sModel.InterestSource, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(sModel.AdditionalInformationForm, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@AdditionalInformationXML", sModel.AdditionalInformationXML)
                                SqliteCMD_Update.Parameters.AddWithValue("@AuditionResultXML", sModel.AuditionResultXML)
                                SqliteCMD_Update.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(sModel.LeaveRequestDate, "DateTime"))
                                SqliteCMD_Update.Parameters.AddWithValue("@LeaveRequestInfo", sModel.LeaveRequestInfo)
                                SqliteCMD_Update.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(sModel.LeaveReason, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@LeaveReasonInfo", sModel.LeaveReasonInfo)
                                SqliteCMD_Update.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(sModel.FinishDate, "DateTime"))
                                SqliteCMD_Update.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(sModel.ChangeRequestDate, "DateTime"))
                                SqliteCMD_Update.Parameters.AddWithValue("@ChangeRequestInfo", sModel.ChangeRequestInfo)
                                SqliteCMD_Update.Parameters.AddWithValue("@Tags", sModel.Tags)
                                SqliteCMD_Update.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(sModel.Remission, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(sModel.Subsidy, "Guid"))
                                SqliteCMD_Update.Parameters.AddWithValue("@DiscountDsc", sModel.DiscountDsc)
                                SqliteCMD_Update.Parameters.AddWithValue("@Discount", sModel.Discount)
                                SqliteCMD_Update.Parameters.AddWithValue("@Narrative", sModel.Narrative)
                                ' RecordInSync sets the two timestamps. When it is True,
                                ' ModifiedDateTime becomes NULL and LastSyncDateTime becomes the
                                ' current local time. When it is False, ModifiedDateTime is the
                                ' current time and the model's own LastSyncDateTime is kept. After
                                ' a write, a null ModifiedDateTime therefore separates rows last
                                ' written with True from rows written with False.
                                If RecordInSync Then
                                    SqliteCMD_Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Date.Now is read separately for each row, so rows in one
                                    ' batch can carry stamps a few milliseconds apart.
                                    SqliteCMD_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    SqliteCMD_Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' The model's LastSyncDateTime is formatted with the
                                    ' millisecond pattern, the same way as in the insert branch.
                                    SqliteCMD_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", sModel.LastSyncDateTime))
                                End If
                                ' The affected-row count is not inspected. The lookup earlier in
                                ' the same transaction is what establishes that the WHERE clause
                                ' matches a row.
                                Await SqliteCMD_Update.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Reporting works as for a failed lookup, but documents the update
                                ' command so that the reply shows which statement was running.
                                ReturnValue.Success = False
                                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD_Update)
                                Return ReturnValue
                            End Try
                        Else
                            'Insert
                            Try
                                ' Here the Clear sits inside the Try, whereas in the update branch
                                ' it comes before the Try. In both branches the collection is
                                ' emptied before it is rebound.
                                SqliteCMD_Insert.Parameters.Clear()
                                ' The insert binds every value exactly as the update branch does.
                                ' Any change to how a column is converted has to be made in both
                                ' branches to keep inserted and updated rows alike.
                                SqliteCMD_Insert.Parameters.AddWithValue("@AuditionApplicant", sModel.AuditionApplicant.ToString)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Audition", sModel.Audition.ToString)
                                SqliteCMD_Insert.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(sModel.PupilID, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Debtor", CoreFunctions.SetSQLiteNullable(sModel.Debtor, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Booker", CoreFunctions.SetSQLiteNullable(sModel.Booker, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(sModel.InvoiceTransID, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Status", sModel.Status)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Experience", sModel.Experience)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Reason", sModel.Reason)
                                SqliteCMD_Insert.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", sModel.ApplicationDateTime.ToLocalTime))
                                SqliteCMD_Insert.Parameters.AddWithValue("@ApplicationRef", sModel.ApplicationRef)
                                SqliteCMD_Insert.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(sModel.DiscountCodeID, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(sModel.Bursary1, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(sModel.Bursary2, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Bursary1Amt", sModel.Bursary1Amt)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Bursary2Amt", sModel.Bursary2Amt)
                                SqliteCMD_Insert.Parameters.AddWithValue("@VATCode", sModel.VATCode.ToString)
                                SqliteCMD_Insert.Parameters.AddWithValue("@InterestSource", CoreFunctions.SetSQLiteNullable(sModel.InterestSource, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(sModel.AdditionalInformationForm, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@AdditionalInformationXML", sModel.AdditionalInformationXML)
                                SqliteCMD_Insert.Parameters.AddWithValue("@AuditionResultXML", sModel.AuditionResultXML)
                                SqliteCMD_Insert.Parameters.AddWithValue("@LeaveRequestDate", CoreFunctions.SetSQLiteNullable(sModel.LeaveRequestDate, "DateTime"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@LeaveRequestInfo", sModel.LeaveRequestInfo)
                                SqliteCMD_Insert.Parameters.AddWithValue("@LeaveReason", CoreFunctions.SetSQLiteNullable(sModel.LeaveReason, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@LeaveReasonInfo", sModel.LeaveReasonInfo)
                                SqliteCMD_Insert.Parameters.AddWithValue("@FinishDate", CoreFunctions.SetSQLiteNullable(sModel.FinishDate, "DateTime"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@ChangeRequestDate", CoreFunctions.SetSQLiteNullable(sModel.ChangeRequestDate, "DateTime"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@ChangeRequestInfo", sModel.ChangeRequestInfo)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Tags", sModel.Tags)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(sModel.Remission, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(sModel.Subsidy, "Guid"))
                                SqliteCMD_Insert.Parameters.AddWithValue("@DiscountDsc", sModel.DiscountDsc)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Discount", sModel.Discount)
                                SqliteCMD_Insert.Parameters.AddWithValue("@Narrative", sModel.Narrative)
                                ' The timestamp rule matches the update branch, so a row's stamps
                                ' depend only on RecordInSync and not on whether the row was new.
                                If RecordInSync Then
                                    SqliteCMD_Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqliteCMD_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ' ModifiedDateTime is formatted with the millisecond pattern,
                                    ' the same way as in the update branch.
                                    SqliteCMD_Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' LastSyncDateTime is formatted as it stands, without the
                                    ' ToLocalTime step applied to ApplicationDateTime, so it is
                                    ' stored in whatever time kind the model holds.
                                    SqliteCMD_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", sModel.LastSyncDateTime))
                                End If
                                ' A constraint violation or any other insert failure surfaces as
                                ' an exception and is handled by the catch below.
                                Await SqliteCMD_Insert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Documenting the insert command here lets the reply show that the
                                ' failure came from an insert rather than an update.
                                ReturnValue.Success = False
                                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD_Insert)
                                ' As with a failed check or update, this return skips Commit, and
                                ' the whole batch written so far is rolled back.
                                Return ReturnValue
                            End Try
                        End If

                    Next
                Catch ex As Exception
                    ' This catch also returns before Commit. It records the connection string
                    ' rather than a command, because the failing command is not known at this
                    ' level.
                    ReturnValue.Success = False
                    ' This catch is reached by failures outside the three inner Try blocks.
                    ' Examples are a Nothing list reaching the For Each, or a Nothing model being
                    ' read for its key before the lookup's Try.
                    ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                    Return ReturnValue
                End Try

                ' Commit is reached only after a full pass.
                dbTransaction.Commit()

            End Using
        End Using

        ' This line is reached only after Commit. The reply then carries no ErrorContext set by
        ' this method.
        Return ReturnValue

    End Function

End Class
