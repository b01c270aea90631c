' Writes a batch of tuition applicant records coming from sync into the local SQLite store, as an
' upsert done row by row. One async method first validates the target table. It then prepares
' three reusable commands on the shared LocalDatabase connection: an existence check, an update
' and an insert. For each model it updates the matching row or inserts a new one. The RecordInSync
' flag decides which of the two timestamp columns gets the current time, and the first failure
' ends the batch with an error context built through ProxyHelper.
Imports System.Data
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Returns a ServerReplyContext describing the batch outcome. UseMasterDatabase switches both
    ''' the validation and the target to the Master variant of the table. This method begins no
    ''' transaction of its own, so any rollback of rows already written before a failure would have
    ''' to come from outside it.
    ''' </summary>
    Public Async Function UpdateTuitionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, syncTuitionApplicantModels As List(Of syncTuitionApplicantModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Validation runs before any command is built, so a failure here returns its converted
        ' reply without touching the table or creating anything that needs disposal.
        Dim processTuitionApplicantCall = ValidateLocalTable(UseMasterDatabase)
        If processTuitionApplicantCall.Success = False Then
            Return processTuitionApplicantCall.ToServerReplyContext
        End If
        Dim sqlLiteConnection As Microsoft.Data.Sqlite.SqliteConnection
        Dim localTable As String
        ' The table name is built by appending a suffix: with UseMasterDatabase True the commands
        ' target tblTuitionApplicantMaster, otherwise tblTuitionApplicant. It is concatenated into
        ' the SQL text because SQLite cannot take a table name as a parameter.
        localTable = "tblTuitionApplicant"
        If UseMasterDatabase = True Then
            localTable &= "Master"
        End If
        ' The connection is borrowed from LocalDatabase, not created here, so the Finally block
        ' below disposes only the three commands and leaves the connection alone.
        sqlLiteConnection = LocalDatabase.LocalDatabaseConnection
        ' Existence probe keyed on the TuitionApplicant column; only whether any row comes back
        ' matters, not the value read.
        Dim updateCheck As New Microsoft.Data.Sqlite.SqliteCommand("Select [TuitionApplicant] from " & localTable & " where TuitionApplicant = @TuitionApplicant", sqlLiteConnection)
        updateCheck.CommandType = CommandType.Text
        ' The update rewrites every synced column, including the key with its own value. It leaves
        ' RecordDeleted untouched, so an existing row keeps whatever deleted flag it already has.
        Dim updateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & localTable & " Set [TuitionApplicant] = @TuitionApplicant,[PupilID] = @PupilID,[Booker] = @Booker,[ServiceType] = @ServiceType,[VenueContactID] = @VenueContactID,[Debtor] = @Debtor,[InvoiceTransID] = @InvoiceTransID,[ActivityPlan] = @ActivityPlan,[ApplicationDateTime] = @ApplicationDateTime,[ApplicationRef] = @ApplicationRef,[Status] = @Status,[InterestSource] = @InterestSource,[ProspectusItem] = @ProspectusItem,[Title] = @Title,[PriceDetail] = @PriceDetail,[StartDate] = @StartDate,[HireRequired] = @HireRequired,[CurrentLevel] = @CurrentLevel,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[HireInformationForm] = @HireInformationForm,[HireInformationXML] = @HireInformationXML,[TeacherID] = @TeacherID,[FinishDate] = @FinishDate,[LeaveReason] = @LeaveReason,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TuitionApplicant]= @TuitionApplicant", sqlLiteConnection)
        updateCommand.CommandType = CommandType.Text
        ' The insert writes the same columns plus RecordDeleted, fixed at 0 in the SQL text so
        ' every newly inserted row starts as not deleted.
        Dim insertCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & localTable & "([TuitionApplicant],[PupilID],[Booker],[ServiceType],[VenueContactID],[Debtor],[InvoiceTransID],[ActivityPlan],[ApplicationDateTime],[ApplicationRef],[Status],[InterestSource],[ProspectusItem],[Title],[PriceDetail],[StartDate],[HireRequired],[CurrentLevel],[AdditionalInformationForm],[AdditionalInformationXML],[HireInformationForm],[HireInformationXML],[TeacherID],[FinishDate],[LeaveReason],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TuitionApplicant,@PupilID,@Booker,@ServiceType,@VenueContactID,@Debtor,@InvoiceTransID,@ActivityPlan,@ApplicationDateTime,@ApplicationRef,@Status,@InterestSource,@ProspectusItem,@Title,@PriceDetail,@StartDate,@HireRequired,@CurrentLevel,@AdditionalInformationForm,@AdditionalInformationXML,@HireInformationForm,@HireInformationXML,@TeacherID,@FinishDate,@LeaveReason,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", sqlLiteConnection)
        insertCommand.CommandType = CommandType.Text
        ' One reply object collects the outcome and is only changed on failure, so with an empty
        ' list or a batch with no errors it is returned as constructed.
        Dim updateProcessTuitionApplicantReply As New ServerReplyContext
        Try
            ' Each model is handled on its own: probe, then update or insert. The three commands
            ' are reused across iterations, which is why each branch clears its parameters first;
            ' otherwise the previous model's parameters would still be attached.
            For Each syncTuitionApplicantModel In syncTuitionApplicantModels
                Dim checkResult As Boolean = False
                ' On a brand new database the probe is skipped entirely, so every model goes
                ' straight to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    'No Need to check if the local database is brand new.
                    checkResult = False
                Else
                    updateCheck.Parameters.Clear()
                    updateCheck.Parameters.AddWithValue("@TuitionApplicant", syncTuitionApplicantModel.TuitionApplicant.ToString)
                    Try
                        ' The reader loop only sets checkResult when at least one row matches; a
                        ' missing key leaves it False and the model is inserted.
                        Using checkReader As Microsoft.Data.Sqlite.SqliteDataReader = Await updateCheck.ExecuteReaderAsync
                            While checkReader.Read
                                checkResult = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A probe failure returns at once, and the Finally block still disposes
                        ' the three commands. The output of DocumentSQLiteCommand for the probe is
                        ' attached as additional information.
                        updateProcessTuitionApplicantReply.Success = False
                        updateProcessTuitionApplicantReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        updateProcessTuitionApplicantReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCheck)
                        Return updateProcessTuitionApplicantReply
                    End Try
                End If
                If checkResult = True Then
                    updateCommand.Parameters.Clear()
                    Try
                        ' The key and required ids are stored as their ToString text, while
                        ' optional Guid references go through SetSQLiteNullable with the type name
                        ' Guid.
                        updateCommand.Parameters.AddWithValue("@TuitionApplicant", syncTuitionApplicantModel.TuitionApplicant.ToString)
                        updateCommand.Parameters.AddWithValue("@PupilID", syncTuitionApplicantModel.PupilID.ToString)
                        updateCommand.Parameters.AddWithValue("@Booker", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.Booker, "Guid"))
                        updateCommand.Parameters.AddWithValue("@ServiceType", syncTuitionApplicantModel.ServiceType.ToString)
                        updateCommand.Parameters.AddWithValue("@VenueContactID", syncTuitionApplicantModel.VenueContactID.ToString)
                        updateCommand.Parameters.AddWithValue("@Debtor", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.Debtor, "Guid"))
                        updateCommand.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.InvoiceTransID, "Guid"))
                        updateCommand.Parameters.AddWithValue("@ActivityPlan", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.ActivityPlan, "Guid"))
                        ' Dates are written as text in yyyy-MM-dd HH:mm, so seconds are dropped: a
                        ' value at 14:07:59 is stored as 14:07. StartDate follows the same format.
                        updateCommand.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.ApplicationDateTime))
                        updateCommand.Parameters.AddWithValue("@ApplicationRef", syncTuitionApplicantModel.ApplicationRef)
                        updateCommand.Parameters.AddWithValue("@Status", syncTuitionApplicantModel.Status)
                        updateCommand.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.InterestSource, "Guid"))
                        updateCommand.Parameters.AddWithValue("@ProspectusItem", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.ProspectusItem, "Guid"))
                        updateCommand.Parameters.AddWithValue("@Title", syncTuitionApplicantModel.Title)
                        updateCommand.Parameters.AddWithValue("@PriceDetail", syncTuitionApplicantModel.PriceDetail)
                        updateCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.StartDate))
                        updateCommand.Parameters.AddWithValue("@HireRequired", syncTuitionApplicantModel.HireRequired)
                        updateCommand.Parameters.AddWithValue("@CurrentLevel", syncTuitionApplicantModel.CurrentLevel)
                        updateCommand.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.AdditionalInformationForm, "Guid"))
                        updateCommand.Parameters.AddWithValue("@AdditionalInformationXML", syncTuitionApplicantModel.AdditionalInformationXML)
                        updateCommand.Parameters.AddWithValue("@HireInformationForm", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.HireInformationForm, "Guid"))
                        updateCommand.Parameters.AddWithValue("@HireInformationXML", syncTuitionApplicantModel.HireInformationXML)
                        updateCommand.Parameters.AddWithValue("@TeacherID", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.TeacherID, "Guid"))
                        ' FinishDate, unlike the other dates, is passed through SetSQLiteNullable
                        ' with the type name DateTime rather than formatted here.
                        updateCommand.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.FinishDate, "DateTime"))
                        updateCommand.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.LeaveReason, "Guid"))
                        updateCommand.Parameters.AddWithValue("@Tags", syncTuitionApplicantModel.Tags)
                        ' RecordInSync True means the row now matches the server, so
                        ' ModifiedDateTime is set to NULL and LastSyncDateTime gets the local
                        ' current time. False marks a local change, so ModifiedDateTime gets the
                        ' current time and LastSyncDateTime keeps the model's own value. Both use
                        ' the same minute-precision text format.
                        If RecordInSync = True Then
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.LastSyncDateTime))
                        End If
                        ' The affected row count is not checked; the earlier probe already decided
                        ' that a matching row exists.
                        Await updateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure also returns immediately, with the update command's
                        ' details in the error context.
                        updateProcessTuitionApplicantReply.Success = False
                        updateProcessTuitionApplicantReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        updateProcessTuitionApplicantReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                        Return updateProcessTuitionApplicantReply
                    End Try
                Else
                    Try
                        ' Parameters are bound in the same order and with the same conversions as
                        ' in the update branch, so a change to how one column is handled usually
                        ' has to be made in both places.
                        insertCommand.Parameters.Clear()
                        insertCommand.Parameters.AddWithValue("@TuitionApplicant", syncTuitionApplicantModel.TuitionApplicant.ToString)
                        insertCommand.Parameters.AddWithValue("@PupilID", syncTuitionApplicantModel.PupilID.ToString)
                        insertCommand.Parameters.AddWithValue("@Booker", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.Booker, "Guid"))
                        insertCommand.Parameters.AddWithValue("@ServiceType", syncTuitionApplicantModel.ServiceType.ToString)
                        insertCommand.Parameters.AddWithValue("@VenueContactID", syncTuitionApplicantModel.VenueContactID.ToString)
                        insertCommand.Parameters.AddWithValue("@Debtor", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.Debtor, "Guid"))
                        insertCommand.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.InvoiceTransID, "Guid"))
                        insertCommand.Parameters.AddWithValue("@ActivityPlan", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.ActivityPlan, "Guid"))
                        insertCommand.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.ApplicationDateTime))
                        insertCommand.Parameters.AddWithValue("@ApplicationRef", syncTuitionApplicantModel.ApplicationRef)
                        insertCommand.Parameters.AddWithValue("@Status", syncTuitionApplicantModel.Status)
                        insertCommand.Parameters.AddWithValue("@InterestSource", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.InterestSource, "Guid"))
                        insertCommand.Parameters.AddWithValue("@ProspectusItem", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.ProspectusItem, "Guid"))
                        insertCommand.Parameters.AddWithValue("@Title", syncTuitionApplicantModel.Title)
                        insertCommand.Parameters.AddWithValue("@PriceDetail", syncTuitionApplicantModel.PriceDetail)
                        insertCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.StartDate))
                        insertCommand.Parameters.AddWithValue("@HireRequired", syncTuitionApplicantModel.HireRequired)
                        insertCommand.Parameters.AddWithValue("@CurrentLevel", syncTuitionApplicantModel.CurrentLevel)
                        insertCommand.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.AdditionalInformationForm, "Guid"))
                        insertCommand.Parameters.AddWithValue("@AdditionalInformationXML", syncTuitionApplicantModel.AdditionalInformationXML)
                        insertCommand.Parameters.AddWithValue("@HireInformationForm", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.HireInformationForm, "Guid"))
                        insertCommand.Parameters.AddWithValue("@HireInformationXML", syncTuitionApplicantModel.HireInformationXML)
                        insertCommand.Parameters.AddWithValue("@TeacherID", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.TeacherID, "Guid"))
                        insertCommand.Parameters.AddWithValue("@FinishDate", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.FinishDate, "DateTime"))
                        insertCommand.Parameters.AddWithValue("@LeaveReason", ProxyHelper.SetSQLiteNullable(syncTuitionApplicantModel.LeaveReason, "Guid"))
                        insertCommand.Parameters.AddWithValue("@Tags", syncTuitionApplicantModel.Tags)
                        ' Same timestamp rule as the update branch: in sync clears
                        ' ModifiedDateTime, a local change stamps it.
                        If RecordInSync = True Then
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionApplicantModel.LastSyncDateTime))
                        End If
                        Await insertCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For rather than returning.
                        ' The reply still carries Success False and the insert command details,
                        ' and it is returned after the Finally block runs.
                        updateProcessTuitionApplicantReply.Success = False
                        updateProcessTuitionApplicantReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        updateProcessTuitionApplicantReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers, for example a Nothing list
            ' reaching For Each or an error while clearing the probe parameters. In that case the
            ' connection string is attached instead of a command description.
            updateProcessTuitionApplicantReply.Success = False
            updateProcessTuitionApplicantReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            updateProcessTuitionApplicantReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every path, including the early Returns inside the loop, because a
            ' Return inside Try still runs Finally.
            updateCheck.Dispose()
            updateCommand.Dispose()
            insertCommand.Dispose()
        End Try
        ' Reached after a completed loop, an insert failure, or an exception caught by the outer
        ' handler.
        Return updateProcessTuitionApplicantReply
    End Function

End Class
