' Writes a batch of audition applicant records, received for synchronisation, into the local
' SQLite store, choosing for each record between updating an existing row and inserting a new one.
' The method validates the local table first. It then builds one existence check, one update and
' one insert command on the shared local connection and reuses them for every record, clearing
' their parameters each time. Rows are keyed by the AuditionApplicant value, and the RecordInSync
' flag decides whether a row is stamped as freshly synced or as locally modified. The first
' failure stops the batch and is reported through the returned reply, while rows already written
' stay written.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft
Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' The caller learns of failure through the returned reply's Success and ErrorContext, not an
    ''' exception, because every exception raised after validation is caught here. UseMasterDatabase
    ''' switches both the validation and the target table to the master copy. RecordInSync = True
    ''' clears ModifiedDateTime and sets LastSyncDateTime to now; False stamps ModifiedDateTime with
    ''' now and keeps the model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionApplicantModels As List(Of syncAuditionApplicantModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Reset at the top of every iteration, so a match found for one record never carries over
        ' to the next.
        Dim lvHasData As Boolean

        ' Validation runs before any command is built, so a failed check returns without touching
        ' the table.
        Dim lvServerObjectReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If lvServerObjectReply.Success = False Then
            Return lvServerObjectReply.ToServerReplyContext
        End If

        Dim lvTable As String = "tblAuditionApplicant"
        ' With the master flag the table becomes tblAuditionApplicantMaster; only this name is
        ' concatenated into the SQL text, while all record values go in as parameters.
        If UseMasterDatabase = True Then
            lvTable = lvTable & "Master"
        End If
        ' Existence probe on the key column; its rows are never read, it only answers whether at
        ' least one row matches.
        Dim lvCheckCmd As New Microsoft.Data.Sqlite.SqliteCommand("Select [AuditionApplicant] from " & lvTable & " where AuditionApplicant = @AuditionApplicant", LocalDatabase.LocalDatabaseConnection)
        lvCheckCmd.CommandType = Data.CommandType.Text

        ' The key is both written and matched by the same @AuditionApplicant parameter, so an
        ' update never changes a row's key. RecordDeleted is not in the Set list, so an existing
        ' row keeps whatever deleted flag it already had.
        Dim lvUpdateCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & lvTable & " Set [AuditionApplicant] = @AuditionApplicant,[Audition] = @Audition,[PupilID] = @PupilID,[Debtor] = @Debtor,[Booker] = @Booker,[InvoiceTransID] = @InvoiceTransID,[Status] = @Status,[Experience] = @Experience,[Reason] = @Reason,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[Fee] = @Fee,[DiscountCodeID] = @DiscountCodeID,[DiscountCodeAmt] = @DiscountCodeAmt,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[VATCode] = @VATCode,[VATRate] = @VATRate,[GoodsValue] = @GoodsValue,[VATValue] = @VATValue,[InterestSource] = @InterestSource,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[AuditionResultXML] = @AuditionResultXML,[LeaveRequestDate] = @LeaveRequestDate,[LeaveRequestInfo] = @LeaveRequestInfo,[LeaveReason] = @LeaveReason,[LeaveReasonInfo] = @LeaveReasonInfo,[FinishDate] = @FinishDate,[ChangeRequestDate] = @ChangeRequestDate,[ChangeRequestInfo] = @ChangeRequestInfo,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionApplicant]= @AuditionApplicant", LocalDatabase.LocalDatabaseConnection)
        lvUpdateCmd.CommandType = Data.CommandType.Text

        ' Every inserted row gets RecordDeleted as the literal 0 rather than a parameter; the
        ' other 36 columns line up one-to-one with the parameters bound in the insert branch.
        Dim lvInsertCmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & lvTable & "([AuditionApplicant],[Audition],[PupilID],[Debtor],[Booker],[InvoiceTransID],[Status],[Experience],[Reason],[ApplicationDateTime],[ApplicationRef],[Fee],[DiscountCodeID],[DiscountCodeAmt],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[VATCode],[VATRate],[GoodsValue],[VATValue],[InterestSource],[AdditionalInformationForm],[AdditionalInformationXML],[AuditionResultXML],[LeaveRequestDate],[LeaveRequestInfo],[LeaveReason],[LeaveReasonInfo],[FinishDate],[ChangeRequestDate],[ChangeRequestInfo],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionApplicant,@Audition,@PupilID,@Debtor,@Booker,@InvoiceTransID,@Status,@Experience,@Reason,@ApplicationDateTime,@ApplicationRef,@Fee,@DiscountCodeID,@DiscountCodeAmt,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@VATCode,@VATRate,@GoodsValue,@VATValue,@InterestSource,@AdditionalInformationForm,@AdditionalInformationXML,@AuditionResultXML,@LeaveRequestDate,@LeaveRequestInfo,@LeaveReason,@LeaveReasonInfo,@FinishDate,@ChangeRequestDate,@ChangeRequestInfo,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        lvInsertCmd.CommandType = Data.CommandType.Text

        ' One reply object serves every exit path; the success path never sets Success here, so
        ' the caller then sees whatever ServerReplyContext holds when constructed.
        Dim lvServerReply As New ServerReplyContext
        Try
            ' Records are handled in list order and no transaction is started here, so each
            ' successful write stands on its own before the next record is looked at. An empty
            ' list skips the loop and returns the reply as constructed.
            For Each lvSyncAuditionApplicantModel As syncAuditionApplicantModel In syncAuditionApplicantModels
                lvHasData = False
                ' When the local database is flagged as new, the probe is skipped and every record
                ' goes straight to the insert branch.
                If LocalDatabase.IsNewDatabase = False Then
                    ' The command object is reused for every record; without clearing,
                    ' AddWithValue would append a second @AuditionApplicant alongside the previous
                    ' record's one.
                    lvCheckCmd.Parameters.Clear()
                    ' The key is bound as its ToString text, so the lookup matches rows stored in
                    ' that same text form.
                    lvCheckCmd.Parameters.AddWithValue("@AuditionApplicant", lvSyncAuditionApplicantModel.AuditionApplicant.ToString)
                    Try
                        Using lvResults As Microsoft.Data.Sqlite.SqliteDataReader = Await lvCheckCmd.ExecuteReaderAsync
                            ' Any returned row sets the flag, so two matching rows give the same
                            ' answer as one.
                            While lvResults.Read
                                lvHasData = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup ends the whole batch at once; the Finally block still
                        ' disposes all three commands.
                        lvServerReply.Success = False
                        lvServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ' ProxyHelper's description of the failing command is attached, so the
                        ' record that failed can be traced.
                        lvServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCheckCmd)
                        Return lvServerReply
                    End Try
                Else
                    lvHasData = False
                End If
                If lvHasData = True Then
                    ' Update 
                    lvUpdateCmd.Parameters.Clear()

                    Try
                        ' Required identifiers are bound as ToString text; the optional references
                        ' further down go through ProxyHelper.SetSQLiteNullable with a type name
                        ' instead.
                        lvUpdateCmd.Parameters.AddWithValue("@AuditionApplicant", lvSyncAuditionApplicantModel.AuditionApplicant.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@Audition", lvSyncAuditionApplicantModel.Audition.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@PupilID", lvSyncAuditionApplicantModel.PupilID.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@Debtor", lvSyncAuditionApplicantModel.Debtor.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@Booker", lvSyncAuditionApplicantModel.Booker.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.InvoiceTransID, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@Status", lvSyncAuditionApplicantModel.Status)
                        lvUpdateCmd.Parameters.AddWithValue("@Experience", lvSyncAuditionApplicantModel.Experience)
                        lvUpdateCmd.Parameters.AddWithValue("@Reason", lvSyncAuditionApplicantModel.Reason)
                        ' Minute precision in 24-hour form: a time of 14:05:59 is stored as the
                        ' date followed by 14:05, so two changes within the same minute look
                        ' identical here.
                        lvUpdateCmd.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvSyncAuditionApplicantModel.ApplicationDateTime))
                        lvUpdateCmd.Parameters.AddWithValue("@ApplicationRef", lvSyncAuditionApplicantModel.ApplicationRef)
                        lvUpdateCmd.Parameters.AddWithValue("@Fee", lvSyncAuditionApplicantModel.Fee)
                        lvUpdateCmd.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.DiscountCodeID, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@DiscountCodeAmt", lvSyncAuditionApplicantModel.DiscountCodeAmt)
                        lvUpdateCmd.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.Bursary1, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.Bursary2, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@Bursary1Amt", lvSyncAuditionApplicantModel.Bursary1Amt)
                        lvUpdateCmd.Parameters.AddWithValue("@Bursary2Amt", lvSyncAuditionApplicantModel.Bursary2Amt)
                        lvUpdateCmd.Parameters.AddWithValue("@VATCode", lvSyncAuditionApplicantModel.VATCode.ToString)
                        lvUpdateCmd.Parameters.AddWithValue("@VATRate", lvSyncAuditionApplicantModel.VATRate)
                        lvUpdateCmd.Parameters.AddWithValue("@GoodsValue", lvSyncAuditionApplicantModel.GoodsValue)
                        lvUpdateCmd.Parameters.AddWithValue("@VATValue", lvSyncAuditionApplicantModel.VATValue)
                        lvUpdateCmd.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.InterestSource, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.AdditionalInformationForm, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@AdditionalInformationXML", lvSyncAuditionApplicantModel.AdditionalInformationXML)
                        lvUpdateCmd.Parameters.AddWithValue("@AuditionResultXML", lvSyncAuditionApplicantModel.AuditionResultXML)
                        ' Optional dates are passed to the helper as raw values, not through the
                        ' yyyy-MM-dd HH:mm format applied to ApplicationDateTime above.
                        lvUpdateCmd.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.LeaveRequestDate, "DateTime"))
                        lvUpdateCmd.Parameters.AddWithValue("@LeaveRequestInfo", lvSyncAuditionApplicantModel.LeaveRequestInfo)
                        lvUpdateCmd.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.LeaveReason, "Guid"))
                        lvUpdateCmd.Parameters.AddWithValue("@LeaveReasonInfo", lvSyncAuditionApplicantModel.LeaveReasonInfo)
                        lvUpdateCmd.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.FinishDate, "DateTime"))
                        lvUpdateCmd.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.ChangeRequestDate, "DateTime"))
                        lvUpdateCmd.Parameters.AddWithValue("@ChangeRequestInfo", lvSyncAuditionApplicantModel.ChangeRequestInfo)
                        lvUpdateCmd.Parameters.AddWithValue("@Tags", lvSyncAuditionApplicantModel.Tags)
                        ' Example: a batch received from the server with RecordInSync = True
                        ' leaves each row with no modified time and a sync time of the current
                        ' minute.
                        If RecordInSync = True Then
                            ' A null ModifiedDateTime marks the row as carrying no local change;
                            ' the sync time comes from the local clock, Date.Now, not UTC.
                            lvUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            lvUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            lvUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            ' The model's own last-sync time is kept, so the row shows both when
                            ' it changed locally and when it last matched the server.
                            lvUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvSyncAuditionApplicantModel.LastSyncDateTime))
                        End If

                        ' The affected-row count is ignored, so an update that matches no row
                        ' still counts as processed.
                        Await lvUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvServerReply.Success = False
                        lvServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        lvServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvUpdateCmd)
                        ' An update failure returns at once, exactly like a failed lookup.
                        Return lvServerReply
                    End Try
                Else
                    ' Insert
                    Try
                        ' Here the clearing sits inside the Try, whereas the update branch clears
                        ' before its Try; either way the reused command starts empty for this
                        ' record.
                        lvInsertCmd.Parameters.Clear()
                        lvInsertCmd.Parameters.AddWithValue("@AuditionApplicant", lvSyncAuditionApplicantModel.AuditionApplicant.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@Audition", lvSyncAuditionApplicantModel.Audition.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@PupilID", lvSyncAuditionApplicantModel.PupilID.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@Debtor", lvSyncAuditionApplicantModel.Debtor.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@Booker", lvSyncAuditionApplicantModel.Booker.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.InvoiceTransID, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@Status", lvSyncAuditionApplicantModel.Status)
                        lvInsertCmd.Parameters.AddWithValue("@Experience", lvSyncAuditionApplicantModel.Experience)
                        lvInsertCmd.Parameters.AddWithValue("@Reason", lvSyncAuditionApplicantModel.Reason)
                        lvInsertCmd.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvSyncAuditionApplicantModel.ApplicationDateTime))
                        lvInsertCmd.Parameters.AddWithValue("@ApplicationRef", lvSyncAuditionApplicantModel.ApplicationRef)
                        lvInsertCmd.Parameters.AddWithValue("@Fee", lvSyncAuditionApplicantModel.Fee)
                        lvInsertCmd.Parameters.AddWithValue("@DiscountCodeID", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.DiscountCodeID, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@DiscountCodeAmt", lvSyncAuditionApplicantModel.DiscountCodeAmt)
                        lvInsertCmd.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.Bursary1, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.Bursary2, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@Bursary1Amt", lvSyncAuditionApplicantModel.Bursary1Amt)
                        lvInsertCmd.Parameters.AddWithValue("@Bursary2Amt", lvSyncAuditionApplicantModel.Bursary2Amt)
                        lvInsertCmd.Parameters.AddWithValue("@VATCode", lvSyncAuditionApplicantModel.VATCode.ToString)
                        lvInsertCmd.Parameters.AddWithValue("@VATRate", lvSyncAuditionApplicantModel.VATRate)
                        lvInsertCmd.Parameters.AddWithValue("@GoodsValue", lvSyncAuditionApplicantModel.GoodsValue)
                        lvInsertCmd.Parameters.AddWithValue("@VATValue", lvSyncAuditionApplicantModel.VATValue)
                        lvInsertCmd.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.InterestSource, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.AdditionalInformationForm, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@AdditionalInformationXML", lvSyncAuditionApplicantModel.AdditionalInformationXML)
                        lvInsertCmd.Parameters.AddWithValue("@AuditionResultXML", lvSyncAuditionApplicantModel.AuditionResultXML)
                        lvInsertCmd.Parameters.AddWithValue("@LeaveRequestDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.LeaveRequestDate, "DateTime"))
                        lvInsertCmd.Parameters.AddWithValue("@LeaveRequestInfo", lvSyncAuditionApplicantModel.LeaveRequestInfo)
                        lvInsertCmd.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.LeaveReason, "Guid"))
                        lvInsertCmd.Parameters.AddWithValue("@LeaveReasonInfo", lvSyncAuditionApplicantModel.LeaveReasonInfo)
                        lvInsertCmd.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.FinishDate, "DateTime"))
                        lvInsertCmd.Parameters.AddWithValue("@ChangeRequestDate", ProxyHelper.SetSQLiteNullable(lvSyncAuditionApplicantModel.ChangeRequestDate, "DateTime"))
                        lvInsertCmd.Parameters.AddWithValue("@ChangeRequestInfo", lvSyncAuditionApplicantModel.ChangeRequestInfo)
                        lvInsertCmd.Parameters.AddWithValue("@Tags", lvSyncAuditionApplicantModel.Tags)
                        ' Same stamping rule as the update branch, so an inserted row and an
                        ' updated row end up with identical sync columns for the same RecordInSync
                        ' value.
                        If RecordInSync = True Then
                            lvInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            lvInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            lvInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            lvInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvSyncAuditionApplicantModel.LastSyncDateTime))
                        End If

                        ' Runs for every record the probe did not find, and for every record when
                        ' the database is new.
                        Await lvInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvServerReply.Success = False
                        lvServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        lvServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvInsertCmd)
                        ' An insert failure leaves the loop with Exit For instead of returning.
                        ' Control passes through Finally to the final Return with Success False;
                        ' later records are skipped and earlier ones remain written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command blocks, for example a Nothing list making
            ' the For Each throw; the connection string is attached instead of a command
            ' description.
            lvServerReply.Success = False
            lvServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            lvServerReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every exit, including the early Returns inside the loop, because a
            ' Return inside Try still executes Finally.
            lvCheckCmd.Dispose()
            lvUpdateCmd.Dispose()
            lvInsertCmd.Dispose()
        End Try
        ' Reached on success, on an empty list, after an insert failure, or after an error caught
        ' by the outer handler.
        Return lvServerReply

    End Function

End Class
