' Writes event records received during a sync into the local SQLite event table or its master
' copy, choosing an update or an insert for each record. The single method first validates the
' target table. It then builds one existence query, one update and one insert command on the
' shared local connection, and walks the incoming models in order, reusing those commands with
' fresh parameters each time. The RecordInSync flag decides how the modification and last-sync
' timestamps are stamped on every row written. On any failure the returned reply carries the error
' and a description of the failing command, no further models are written, earlier rows stay
' written because no transaction wraps the loop, and all three commands are disposed before
' returning.
Option Explicit On
Option Strict On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Used during a Sync Operation to update the tblEvents with the entries returned by the Rest Service.
    ''' </summary>
    ''' <param name="RecordInSync">Checks to se if the record has been modified on the local database since the last sync operation.</param>
    ''' <param name="syncEventModels">The list of  syncEventModels  to be saved to the local database.</param>
    Public Async Function UpdateEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncEventModels As List(Of syncEventModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Validation runs before any command is built, so a failed check returns its converted
        ' reply with nothing to dispose and no rows touched.
        Dim ValidationReplyContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidationReplyContext.Success = False Then Return ValidationReplyContext.ToServerReplyContext

        ' The table name is picked by the flag: UseMasterDatabase = True gives "tblEventMaster",
        ' otherwise "tblEvent". Only this fixed suffix is concatenated into the SQL; every row
        ' value travels as a parameter.
        Dim tableName As String = "tblEvent"

        If UseMasterDatabase Then tableName &= "Master"

        ' The existence probe matches on EventID alone. All three commands are created once here
        ' and reused for every model, so each use must clear its parameter collection before
        ' binding new values.
        Dim RowExistsSQLiteCommand As New SqliteCommand(String.Concat("Select [EventID] from ", tableName, " where EventID = @EventID"), LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' The update writes every synced column, including EventID itself with the same value it
        ' matches on. RecordDeleted is not in the SET list, so an existing row keeps whatever
        ' RecordDeleted value it already had.
        Dim RowUpdateSQLiteCommand As New SqliteCommand(String.Concat("Update ", tableName, " Set [EventID] = @EventID,[EventDsc] = @EventDsc,[CentreID] = @CentreID,[VenueDsc] = @VenueDsc,[VenueRoom] = @VenueRoom,[StartDate] = @StartDate,[EndDate] = @EndDate,[Frequency] = @Frequency,[FullDsc] = @FullDsc,[Audience] = @Audience,[ActivitySection] = @ActivitySection,[ActivityLevel] = @ActivityLevel,[EventCode] = @EventCode,[MinimumRequirements] = @MinimumRequirements,[Instructions] = @Instructions,[AgeFrom] = @AgeFrom,[AgeTo] = @AgeTo,[ServiceType] = @ServiceType,[Cost] = @Cost,[Deposit] = @Deposit,[LeadDelegateCost] = @LeadDelegateCost,[AdditionalInformationForm] = @AdditionalInformationForm,[Capacity] = @Capacity,[Threshold] = @Threshold,[OverCapacityOption] = @OverCapacityOption,[LedgerCode] = @LedgerCode,[EventStatus] = @EventStatus,[ActivityCancelReason] = @ActivityCancelReason,[CreatedBy] = @CreatedBy,[ApprovedBy] = @ApprovedBy,[VATCode] = @VATCode,[ApplicantsRequireApproval] = @ApplicantsRequireApproval,[EvidenceRequired] = @EvidenceRequired,[EvidenceDsc] = @EvidenceDsc,[PrimaryTeacherID] = @PrimaryTeacherID,[OpenDate] = @OpenDate,[CloseDate] = @CloseDate,[OfferInstallments] = @OfferInstallments,[PaymentDueBy] = @PaymentDueBy,[RequestExperience] = @RequestExperience,[RequestReason] = @RequestReason,[ImageExists] = @ImageExists,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventID]= @EventID"), LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' The insert lists the same columns plus RecordDeleted, fixed at the literal 0, so every
        ' newly inserted event starts as not deleted. The column list and the values list must
        ' stay in the same order, since SQLite pairs them by position.
        Dim RowInsertSQLiteCommand As New SqliteCommand(String.Concat("Insert into ", tableName, "(", "[EventID],[EventDsc],[CentreID],[VenueDsc],[VenueRoom],[StartDate],[EndDate],[Frequency],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[EventCode],[MinimumRequirements],[Instructions],[AgeFrom],[AgeTo],[ServiceType],[Cost],[Deposit],[LeadDelegateCost],[AdditionalInformationForm],[Capacity],[Threshold],[OverCapacityOption],[LedgerCode],[EventStatus],[ActivityCancelReason],[CreatedBy],[ApprovedBy],[VATCode],[ApplicantsRequireApproval],[EvidenceRequired],[EvidenceDsc],[PrimaryTeacherID],[OpenDate],[CloseDate],[OfferInstallments],[PaymentDueBy],[RequestExperience],[RequestReason],[ImageExists],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventID,@EventDsc,@CentreID,@VenueDsc,@VenueRoom,@StartDate,@EndDate,@Frequency,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@EventCode,@MinimumRequirements,@Instructions,@AgeFrom,@AgeTo,@ServiceType,@Cost,@Deposit,@LeadDelegateCost,@AdditionalInformationForm,@Capacity,@Threshold,@OverCapacityOption,@LedgerCode,@EventStatus,@ActivityCancelReason,@CreatedBy,@ApprovedBy,@VATCode,@ApplicantsRequireApproval,@EvidenceRequired,@EvidenceDsc,@PrimaryTeacherID,@OpenDate,@CloseDate,@OfferInstallments,@PaymentDueBy,@RequestExperience,@RequestReason,@ImageExists,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"), LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

        ' One reply object is shared by every branch. The shown code sets Success and ErrorContext
        ' on it only when something fails, so a run with no exceptions returns it as constructed.
        Dim replyContext As New ServerReplyContext

        ' This outer handler catches anything the inner handlers do not, for example For Each
        ' throwing on a Nothing list. It reports the connection string rather than a command
        ' description.
        Try

            ' Models are processed strictly in list order, and an empty list writes nothing and
            ' returns the untouched reply.
            For Each syncEventModel As syncEventModel In syncEventModels

                ' Starts as False, so the default path is an insert; it stays False on a new
                ' database because the probe below is skipped.
                Dim recordExists As Boolean = False

                'If not a new database, check if the record being added is already in the db
                If LocalDatabase.IsNewDatabase = False Then
                    ' On a new database every model goes straight to insert, including a repeated
                    ' EventID within the same list. Otherwise the probe's parameters are cleared
                    ' so that the previous model's @EventID is replaced rather than added
                    ' alongside it.
                    RowExistsSQLiteCommand.Parameters.Clear()
                    ' EventID is bound as its string form, the same form the update and insert
                    ' store, so the WHERE comparison finds rows written by this method.
                    RowExistsSQLiteCommand.Parameters.AddWithValue("@EventID", syncEventModel.EventID.ToString)

                    Try
                        ' Any returned row marks the record as existing; the loop only drains the
                        ' reader. The Using block closes the reader before the update or insert
                        ' runs on the same connection.
                        Using reader As SqliteDataReader = Await RowExistsSQLiteCommand.ExecuteReaderAsync
                            While reader.Read = True
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed probe ends the whole sync at once. Return still passes through
                        ' the outer Finally, so the three commands are disposed.
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' A description of the failing probe, produced by
                        ' ProxyHelper.DocumentSQLiteCommand, is attached to help reproduce the
                        ' error.
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RowExistsSQLiteCommand)
                        Return replyContext
                    End Try
                End If

                'If the record exists, then update it, else add it
                If recordExists Then

                    ' Clearing is required because the update command is reused; without it
                    ' AddWithValue would append a second set of every parameter name on the next
                    ' model.
                    RowUpdateSQLiteCommand.Parameters.Clear()

                    Try
                        With RowUpdateSQLiteCommand.Parameters
                            ' Required identifiers such as EventID, CentreID, LedgerCode and
                            ' VATCode are bound via ToString, while optional references go through
                            ' ProxyHelper.SetSQLiteNullable with the "Guid" tag.
                            .AddWithValue("@EventID", syncEventModel.EventID.ToString)
                            .AddWithValue("@EventDsc", syncEventModel.EventDsc)
                            .AddWithValue("@CentreID", syncEventModel.CentreID.ToString)
                            .AddWithValue("@VenueDsc", syncEventModel.VenueDsc)
                            .AddWithValue("@VenueRoom", ProxyHelper.SetSQLiteNullable(syncEventModel.VenueRoom, "Guid"))
                            ' Dates are stored as text in yyyy-MM-dd HH:mm form with a 24-hour
                            ' clock and seconds dropped. Two values within the same minute
                            ' therefore store identical text, and the text sorts in time order.
                            .AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.StartDate))
                            .AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.EndDate))
                            .AddWithValue("@Frequency", syncEventModel.Frequency)
                            .AddWithValue("@FullDsc", syncEventModel.FullDsc)
                            .AddWithValue("@Audience", syncEventModel.Audience)
                            .AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivitySection, "Guid"))
                            .AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivityLevel, "Guid"))
                            .AddWithValue("@EventCode", syncEventModel.EventCode)
                            .AddWithValue("@MinimumRequirements", syncEventModel.MinimumRequirements)
                            .AddWithValue("@Instructions", syncEventModel.Instructions)
                            .AddWithValue("@AgeFrom", syncEventModel.AgeFrom)
                            .AddWithValue("@AgeTo", syncEventModel.AgeTo)
                            .AddWithValue("@ServiceType", syncEventModel.ServiceType.ToString)
                            .AddWithValue("@Cost", syncEventModel.Cost)
                            .AddWithValue("@Deposit", syncEventModel.Deposit)
                            .AddWithValue("@LeadDelegateCost", syncEventModel.LeadDelegateCost)
                            .AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncEventModel.AdditionalInformationForm, "Guid"))
                            .AddWithValue("@Capacity", syncEventModel.Capacity)
                            .AddWithValue("@Threshold", syncEventModel.Threshold)
                            .AddWithValue("@OverCapacityOption", syncEventModel.OverCapacityOption)
                            .AddWithValue("@LedgerCode", syncEventModel.LedgerCode.ToString)
                            .AddWithValue("@EventStatus", syncEventModel.EventStatus)
                            .AddWithValue("@ActivityCancelReason", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivityCancelReason, "Guid"))
                            .AddWithValue("@CreatedBy", ProxyHelper.SetSQLiteNullable(syncEventModel.CreatedBy, "Guid"))
                            .AddWithValue("@ApprovedBy", ProxyHelper.SetSQLiteNullable(syncEventModel.ApprovedBy, "Guid"))
                            .AddWithValue("@VATCode", syncEventModel.VATCode.ToString)
                            .AddWithValue("@ApplicantsRequireApproval", syncEventModel.ApplicantsRequireApproval)
                            .AddWithValue("@EvidenceRequired", syncEventModel.EvidenceRequired)
                            .AddWithValue("@EvidenceDsc", syncEventModel.EvidenceDsc)
                            .AddWithValue("@PrimaryTeacherID", ProxyHelper.SetSQLiteNullable(syncEventModel.PrimaryTeacherID, "Guid"))
                            .AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.OpenDate))
                            .AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.CloseDate))
                            .AddWithValue("@OfferInstallments", syncEventModel.OfferInstallments)
                            .AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.PaymentDueBy))
                            .AddWithValue("@RequestExperience", syncEventModel.RequestExperience)
                            .AddWithValue("@RequestReason", syncEventModel.RequestReason)
                            .AddWithValue("@ImageExists", syncEventModel.ImageExists)
                            .AddWithValue("@Archive", syncEventModel.Archive)

                            ' With RecordInSync set, ModifiedDateTime is written as NULL and
                            ' LastSyncDateTime gets the local current time, so the row carries no
                            ' local modification stamp after this write.
                            If RecordInSync Then
                                .AddWithValue("@ModifiedDateTime", DBNull.Value)
                                .AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                ' Otherwise the current local time goes into ModifiedDateTime and
                                ' the model's own LastSyncDateTime is kept, both in the same
                                ' minute-precision text format.
                                .AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                .AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.LastSyncDateTime))

                            End If
                        End With

                        ' The number of affected rows is not inspected; the update runs exactly
                        ' once per model that the probe found.
                        Await RowUpdateSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An update failure ends the sync immediately, like a probe failure, and
                        ' the outer Finally still disposes the commands.
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RowUpdateSQLiteCommand)
                        Return replyContext
                    End Try

                Else 'The record does not already exist in the tblEvent

                    ' Here the parameter clearing sits inside the Try, so an exception while
                    ' clearing or binding is reported with the insert command's description.
                    Try
                        RowInsertSQLiteCommand.Parameters.Clear()

                        With RowInsertSQLiteCommand.Parameters
                            ' These bindings mirror the update branch one for one. A column added
                            ' or renamed in one branch must be changed in the other branch and in
                            ' both SQL strings.
                            .AddWithValue("@EventID", syncEventModel.EventID.ToString)
                            .AddWithValue("@EventDsc", syncEventModel.EventDsc)
                            .AddWithValue("@CentreID", syncEventModel.CentreID.ToString)
                            .AddWithValue("@VenueDsc", syncEventModel.VenueDsc)
                            .AddWithValue("@VenueRoom", ProxyHelper.SetSQLiteNullable(syncEventModel.VenueRoom, "Guid"))
                            .AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.StartDate))
                            .AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.EndDate))
                            .AddWithValue("@Frequency", syncEventModel.Frequency)
                            .AddWithValue("@FullDsc", syncEventModel.FullDsc)
                            .AddWithValue("@Audience", syncEventModel.Audience)
                            .AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivitySection, "Guid"))
                            .AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivityLevel, "Guid"))
                            .AddWithValue("@EventCode", syncEventModel.EventCode)
                            .AddWithValue("@MinimumRequirements", syncEventModel.MinimumRequirements)
                            .AddWithValue("@Instructions", syncEventModel.Instructions)
                            .AddWithValue("@AgeFrom", syncEventModel.AgeFrom)
                            .AddWithValue("@AgeTo", syncEventModel.AgeTo)
                            .AddWithValue("@ServiceType", syncEventModel.ServiceType.ToString)
                            .AddWithValue("@Cost", syncEventModel.Cost)
                            .AddWithValue("@Deposit", syncEventModel.Deposit)
                            .AddWithValue("@LeadDelegateCost", syncEventModel.LeadDelegateCost)
                            .AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncEventModel.AdditionalInformationForm, "Guid"))
                            .AddWithValue("@Capacity", syncEventModel.Capacity)
                            .AddWithValue("@Threshold", syncEventModel.Threshold)
                            .AddWithValue("@OverCapacityOption", syncEventModel.OverCapacityOption)
                            .AddWithValue("@LedgerCode", syncEventModel.LedgerCode.ToString)
                            .AddWithValue("@EventStatus", syncEventModel.EventStatus)
                            .AddWithValue("@ActivityCancelReason", ProxyHelper.SetSQLiteNullable(syncEventModel.ActivityCancelReason, "Guid"))
                            .AddWithValue("@CreatedBy", ProxyHelper.SetSQLiteNullable(syncEventModel.CreatedBy, "Guid"))
                            .AddWithValue("@ApprovedBy", ProxyHelper.SetSQLiteNullable(syncEventModel.ApprovedBy, "Guid"))
                            .AddWithValue("@VATCode", syncEventModel.VATCode.ToString)
                            .AddWithValue("@ApplicantsRequireApproval", syncEventModel.ApplicantsRequireApproval)
                            .AddWithValue("@EvidenceRequired", syncEventModel.EvidenceRequired)
                            .AddWithValue("@EvidenceDsc", syncEventModel.EvidenceDsc)
                            .AddWithValue("@PrimaryTeacherID", ProxyHelper.SetSQLiteNullable(syncEventModel.PrimaryTeacherID, "Guid"))
                            .AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.OpenDate))
                            .AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.CloseDate))
                            .AddWithValue("@OfferInstallments", syncEventModel.OfferInstallments)
                            .AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.PaymentDueBy))
                            .AddWithValue("@RequestExperience", syncEventModel.RequestExperience)
                            .AddWithValue("@RequestReason", syncEventModel.RequestReason)
                            .AddWithValue("@ImageExists", syncEventModel.ImageExists)
                            .AddWithValue("@Archive", syncEventModel.Archive)

                            ' The timestamp rule is the same as in the update branch, so a row is
                            ' stamped the same way whether it was inserted or updated.
                            If RecordInSync Then
                                .AddWithValue("@ModifiedDateTime", DBNull.Value)
                                .AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            Else
                                .AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                                .AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncEventModel.LastSyncDateTime))
                            End If

                        End With

                        ' The insert runs once per model that was not found, or for every model on
                        ' a new database.
                        Await RowInsertSQLiteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RowInsertSQLiteCommand)
                        ' An insert failure leaves the loop with Exit For rather than Return.
                        ' Control falls through the outer Finally to the final Return, so the same
                        ' filled reply goes back to the caller.
                        Exit For
                    End Try
                End If
            Next syncEventModel

        Catch ex As Exception
            ' Errors caught here carry no command description, because the failing step may not be
            ' tied to a single command.
            replyContext.Success = False
            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            replyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every exit path, including the early Returns inside the loop, so
            ' each of the three commands is disposed exactly once.
            RowExistsSQLiteCommand.Dispose()
            RowUpdateSQLiteCommand.Dispose()
            RowInsertSQLiteCommand.Dispose()
        End Try

        ' Returns the shared reply, either as constructed when every model was written or carrying
        ' the first error met.
        Return replyContext

    End Function


End Class
