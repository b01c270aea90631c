' Writes a batch of service-type models into the local SQLite store. Rows whose ServiceType key
' already exists are updated, and the rest are inserted. One connection and one transaction are
' opened, and a key lookup, an update and an insert command are each prepared once. For each model
' the lookup runs, and every model property is then bound to whichever write command applies. The
' RecordInSync flag decides which timestamp column gets the current local time, and any failure
' returns an error reply at once, leaving the whole batch uncommitted.
Imports System.Net.Http
Imports System.IO.Compression
Imports Newtonsoft.Json

Imports System.Net.Mail

Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


#Region "ServiceTypeProxy"

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Update List of ServiceTypes against the local database
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="ServiceTypeModels"></param>
    Public Async Function UpdateServiceTypeListToSyncAsync(RecordInSync As Boolean, ServiceTypeModels As List(Of ServiceTypeModel)) As Task(Of ServerReplyContext)

        ' The reply is changed only on failure, where Success is set to False and ErrorContext is
        ' filled in. On the success path it is returned exactly as constructed, so callers see
        ' whatever Success value ServerReplyContext starts with.
        Dim ServerReply As New ServerReplyContext

        ' The base table name. The commands below are built by concatenating it, so it must be
        ' final before they are created.
        Dim tblName As String = "tblServiceType"

        ' With UseMasterDatabase set to True the name becomes tblServiceTypeMaster, and the
        ' lookup, update and insert all target that table. The flag is read once here, so changing
        ' it later does not affect this call.
        If UseMasterDatabase = True Then tblName &= "Master"

        ' The Using block disposes the connection wrapper when it ends. That includes every early
        ' Return from inside the transaction block, which is disposed first because it is nested.
        Using DBConnection As New DatabaseConnection

            ' With Microsoft.Data.Sqlite, BeginTransaction(True) starts a deferred transaction, so
            ' the database lock is taken when a statement first needs it rather than at begin. All
            ' three commands run on this transaction. Disposing it without Commit rolls it back,
            ' and that is how each early Return below discards rows already written for earlier
            ' models in the batch.
            Using SQLTrans As SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
                ' The lookup only tests for existence. The selected column is never read; what
                ' matters is whether any row comes back for the key.
                Dim SQLCheck As New SqliteCommand("Select [ServiceType] from " & tblName & " where ServiceType = @ServiceType", DBConnection.Connection, SQLTrans)
                SQLCheck.CommandType = CommandType.Text
                ' The update rewrites every mapped column of the rows matching ServiceType.
                ' ServiceType is also assigned its own bound value, so the key is left unchanged,
                ' and one parameter serves both the SET and the WHERE occurrence. RecordDeleted is
                ' not in the SET list, so an existing row keeps its stored deleted flag whatever
                ' the model holds. Every @name here needs a matching AddWithValue in the update
                ' branch, so a new column means editing both places.
                Dim SQLUpdate As New SqliteCommand("Update " & tblName & " Set [ServiceType] = @ServiceType,[ServiceTypeDsc] = @ServiceTypeDsc,[ServiceTypeTitle] = @ServiceTypeTitle,[ServiceTypeSubTitle] = @ServiceTypeSubTitle,[ServiceTypeCategory] = @ServiceTypeCategory,[ServiceTypeFullDsc] = @ServiceTypeFullDsc,[LedgerCode] = @LedgerCode,[Department] = @Department,[TermsAndConditionsURL] = @TermsAndConditionsURL,[TermsAndConditions] = @TermsAndConditions,[FromEmail] = @FromEmail,[ReplyEmail] = @ReplyEmail,[EnquiryTelNo] = @EnquiryTelNo,[OfferDiscountCodes] = @OfferDiscountCodes,[DaysOffersOpen] = @DaysOffersOpen,[OfferOpenPeriodText] = @OfferOpenPeriodText,[OfferNotificationFrequency] = @OfferNotificationFrequency,[DaysInvitesOpen] = @DaysInvitesOpen,[InviteOpenPeriodText] = @InviteOpenPeriodText,[InviteNotificationFrequency] = @InviteNotificationFrequency,[Manager] = @Manager,[AssistantManager] = @AssistantManager,[BookingType] = @BookingType,[DelegateType1] = @DelegateType1,[DelegateType2] = @DelegateType2,[DelegateType3] = @DelegateType3,[DelegateType4] = @DelegateType4,[ShowInCatalog] = @ShowInCatalog,[NoteOfInterestArea] = @NoteOfInterestArea,[RequestAdditionalContactsIfAdult] = @RequestAdditionalContactsIfAdult,[MultiActivityDiscountType] = @MultiActivityDiscountType,[MultiActivityDiscountValue] = @MultiActivityDiscountValue,[MultiActivityAdultDiscount] = @MultiActivityAdultDiscount,[MultiActivityDiscountMaxNo] = @MultiActivityDiscountMaxNo,[SendWithdrawalEmail] = @SendWithdrawalEmail,[SendTransferEmail] = @SendTransferEmail,[SendNextLessonEmail] = @SendNextLessonEmail,[SendWithdrawalAndTransferToTeacherEmail] = @SendWithdrawalAndTransferToTeacherEmail,[SendResourceAssignedEmail] = @SendResourceAssignedEmail,[ResourceServiceType] = @ResourceServiceType,[AssignmentInfo] = @AssignmentInfo,[ApplicationText] = @ApplicationText,[AcceptedText] = @AcceptedText,[OfferAcceptanceInfo] = @OfferAcceptanceInfo,[WithdrawalEmailText] = @WithdrawalEmailText,[DirectPurchase] = @DirectPurchase,[UseOfferProcess] = @UseOfferProcess,[ProgressSchedules] = @ProgressSchedules,[ProgressActivities] = @ProgressActivities,[ProgressActivitiesAutomatically] = @ProgressActivitiesAutomatically,[ProgressActivitiesReminderPeriod] = @ProgressActivitiesReminderPeriod,[ProgressActivitiesTimeLimit] = @ProgressActivitiesTimeLimit,[StartDateOption] = @StartDateOption,[StartDateOverrun] = @StartDateOverrun,[StartDateUnderrun] = @StartDateUnderrun,[InvoiceFrequency] = @InvoiceFrequency,[AutoSchedule] = @AutoSchedule,[ProgressActivitiesDiscountsReApply] = @ProgressActivitiesDiscountsReApply,[IncludeTimeInOfferEmails] = @IncludeTimeInOfferEmails,[AllowOrganisations] = @AllowOrganisations,[AllowIndividuals] = @AllowIndividuals,[TeacherActivityType] = @TeacherActivityType,[SendNewApplicationToTeacherEmail] = @SendNewApplicationToTeacherEmail,[SendScheduleChangeEmail] = @SendScheduleChangeEmail,[SendCancelEmail] = @SendCancelEmail,[SendNewApplicationEmail] = @SendNewApplicationEmail,[WithdrawalRequestText] = @WithdrawalRequestText,[SignTandCsText] = @SignTandCsText,[Requires2ndContact] = @Requires2ndContact,[RequiresDoctorDetails] = @RequiresDoctorDetails,[AutoGenerateCredits] = @AutoGenerateCredits,[PupilAbsentSessionsEmailsTrigger] = @PupilAbsentSessionsEmailsTrigger,[PupilAbsentSessionsMax] = @PupilAbsentSessionsMax,[RequestDOBIfAdult] = @RequestDOBIfAdult,[ProgressPlansStatus] = @ProgressPlansStatus,[RequestChangeInfoText] = @RequestChangeInfoText,[SendServiceRequestAndChangeEmail] = @SendServiceRequestAndChangeEmail,[AllowRequestWithdrawal] = @AllowRequestWithdrawal,[AllowRequestModification] = @AllowRequestModification,[SLABased] = @SLABased,[Area] = @Area,[InvoiceFrom] = @InvoiceFrom,[ProgressActivitiesToNewActivityPlan] = @ProgressActivitiesToNewActivityPlan,[ProgressWhenNoSchool] = @ProgressWhenNoSchool,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ServiceType]= @ServiceType", DBConnection.Connection, SQLTrans)
                SQLUpdate.CommandType = CommandType.Text
                ' The insert writes the same columns as the update plus RecordDeleted, which is
                ' always the literal 0 rather than a bound value. The column list and the values
                ' list are matched by position. A new column must therefore go at the same
                ' position in both lists, and it also needs a binding in the insert branch.
                Dim SQLInsert As New SqliteCommand("Insert into " & tblName & "([ServiceType],[ServiceTypeDsc],[ServiceTypeTitle],[ServiceTypeSubTitle],[ServiceTypeCategory],[ServiceTypeFullDsc],[LedgerCode],[Department],[TermsAndConditionsURL],[TermsAndConditions],[FromEmail],[ReplyEmail],[EnquiryTelNo],[OfferDiscountCodes],[DaysOffersOpen],[OfferOpenPeriodText],[OfferNotificationFrequency],[DaysInvitesOpen],[InviteOpenPeriodText],[InviteNotificationFrequency],[Manager],[AssistantManager],[BookingType],[DelegateType1],[DelegateType2],[DelegateType3],[DelegateType4],[ShowInCatalog],[NoteOfInterestArea],[RequestAdditionalContactsIfAdult],[MultiActivityDiscountType],[MultiActivityDiscountValue],[MultiActivityAdultDiscount],[MultiActivityDiscountMaxNo],[SendWithdrawalEmail],[SendTransferEmail],[SendNextLessonEmail],[SendWithdrawalAndTransferToTeacherEmail],[SendResourceAssignedEmail],[ResourceServiceType],[AssignmentInfo],[ApplicationText],[AcceptedText],[OfferAcceptanceInfo],[WithdrawalEmailText],[DirectPurchase],[UseOfferProcess],[ProgressSchedules],[ProgressActivities],[ProgressActivitiesAutomatically],[ProgressActivitiesReminderPeriod],[ProgressActivitiesTimeLimit],[StartDateOption],[StartDateOverrun],[StartDateUnderrun],[InvoiceFrequency],[AutoSchedule],[ProgressActivitiesDiscountsReApply],[IncludeTimeInOfferEmails],[AllowOrganisations],[AllowIndividuals],[TeacherActivityType],[SendNewApplicationToTeacherEmail],[SendScheduleChangeEmail],[SendCancelEmail],[SendNewApplicationEmail],[WithdrawalRequestText],[SignTandCsText],[Requires2ndContact],[RequiresDoctorDetails],[AutoGenerateCredits],[PupilAbsentSessionsEmailsTrigger],[PupilAbsentSessionsMax],[RequestDOBIfAdult],[ProgressPlansStatus],[RequestChangeInfoText],[SendServiceRequestAndChangeEmail],[AllowRequestWithdrawal],[AllowRequestModification],[SLABased],[Area],[InvoiceFrom],[ProgressActivitiesToNewActivityPlan],[ProgressWhenNoSchool],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ServiceType,@ServiceTypeDsc,@ServiceTypeTitle,@ServiceTypeSubTitle,@ServiceTypeCategory,@ServiceTypeFullDsc,@LedgerCode,@Department,@TermsAndConditionsURL,@TermsAndConditions,@FromEmail,@ReplyEmail,@EnquiryTelNo,@OfferDiscountCodes,@DaysOffersOpen,@OfferOpenPeriodText,@OfferNotificationFrequency,@DaysInvitesOpen,@InviteOpenPeriodText,@InviteNotificationFrequency,@Manager,@AssistantManager,@BookingType,@DelegateType1,@DelegateType2,@DelegateType3,@DelegateType4,@ShowInCatalog,@NoteOfInterestArea,@RequestAdditionalContactsIfAdult,@MultiActivityDiscountType,@MultiActivityDiscountValue,@MultiActivityAdultDiscount,@MultiActivityDiscountMaxNo,@SendWithdrawalEmail,@SendTransferEmail,@SendNextLessonEmail,@SendWithdrawalAndTransferToTeacherEmail,@SendResourceAssignedEmail,@ResourceServiceType,@AssignmentInfo,@ApplicationText,@AcceptedText,@OfferAcceptanceInfo,@WithdrawalEmailText,@DirectPurchase,@UseOfferProcess,@ProgressSchedules,@ProgressActivities,@ProgressActivitiesAutomatically,@ProgressActivitiesReminderPeriod,@ProgressActivitiesTimeLimit,@StartDateOption,@StartDateOverrun,@StartDateUnderrun,@InvoiceFrequency,@AutoSchedule,@ProgressActivitiesDiscountsReApply,@IncludeTimeInOfferEmails,@AllowOrganisations,@AllowIndividuals,@TeacherActivityType,@SendNewApplicationToTeacherEmail,@SendScheduleChangeEmail,@SendCancelEmail,@SendNewApplicationEmail,@WithdrawalRequestText,@SignTandCsText,@Requires2ndContact,@RequiresDoctorDetails,@AutoGenerateCredits,@PupilAbsentSessionsEmailsTrigger,@PupilAbsentSessionsMax,@RequestDOBIfAdult,@ProgressPlansStatus,@RequestChangeInfoText,@SendServiceRequestAndChangeEmail,@AllowRequestWithdrawal,@AllowRequestModification,@SLABased,@Area,@InvoiceFrom,@ProgressActivitiesToNewActivityPlan,@ProgressWhenNoSchool,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBConnection.Connection, SQLTrans)
                SQLInsert.CommandType = CommandType.Text

                ' This outer handler catches whatever the per-command handlers do not. Examples
                ' are an exception from enumerating the list (For Each over a Nothing list
                ' throws), from clearing the update parameters, or from reading the key for the
                ' lookup.
                Try
                    ' Models are processed in list order on one connection and transaction, so
                    ' each lookup sees rows written earlier in the same loop. For example, if two
                    ' models share a ServiceType that is not yet stored, the first is inserted and
                    ' the second then updates that row, leaving the later model's values. An empty
                    ' list skips the loop and commits a transaction with no writes.
                    For Each ServiceTypeModel As ServiceTypeModel In ServiceTypeModels
                        ' The flag is reset for each model so a match found for the previous model
                        ' does not carry over and wrongly send this one to the update branch.
                        Dim ExistsInDB As Boolean = False
                        ' The three commands are reused for every model, so parameters bound for
                        ' the previous model are cleared before this model's values are added.
                        SQLCheck.Parameters.Clear()
                        ' The key is bound as its ToString text, the same form used when writing
                        ' it in both the update and the insert. Lookups and writes therefore
                        ' compare like with like.
                        SQLCheck.Parameters.AddWithValue("@ServiceType", ServiceTypeModel.ServiceType.ToString)
                        Try
                            ' Any row returned sets the flag, and more than one row with the same
                            ' key still just means it exists. The Using closes the reader before a
                            ' write command runs on the same connection.
                            Using SQLReader As SqliteDataReader = Await SQLCheck.ExecuteReaderAsync
                                While SQLReader.Read
                                    ExistsInDB = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' When the lookup fails, the method records the failure and returns
                            ' immediately. The transaction is disposed without Commit, so rows
                            ' inserted or updated for earlier models in this call are rolled back
                            ' too.
                            ServerReply.Success = False
                            ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The extra information is ProxyHelper.DocumentSQLiteCommand's
                            ' rendering of the lookup command with its current key binding. This
                            ' lets the failing model be identified from the reply.
                            ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCheck)
                            Return ServerReply
                        End Try
                        ' A key match chooses the update path. No match means the model is
                        ' inserted as a new row.
                        If ExistsInDB = True Then

                            ' The parameters are cleared outside the Try below, so an exception
                            ' here is reported by the outer handler with the connection string
                            ' rather than the update command.
                            SQLUpdate.Parameters.Clear()
                            Try
                                SQLUpdate.Parameters.AddWithValue("@ServiceType", ServiceTypeModel.ServiceType.ToString)
                                SQLUpdate.Parameters.AddWithValue("@ServiceTypeDsc", ServiceTypeModel.ServiceTypeDsc)
                                SQLUpdate.Parameters.AddWithValue("@ServiceTypeTitle", ServiceTypeModel.ServiceTypeTitle)
                                SQLUpdate.Parameters.AddWithValue("@ServiceTypeSubTitle", ServiceTypeModel.ServiceTypeSubTitle)
                                SQLUpdate.Parameters.AddWithValue("@ServiceTypeCategory", ServiceTypeModel.ServiceTypeCategory)
                                SQLUpdate.Parameters.AddWithValue("@ServiceTypeFullDsc", ServiceTypeModel.ServiceTypeFullDsc)
                                ' LedgerCode is also bound as text via ToString. Most other
                                ' properties are passed directly, so AddWithValue infers the
                                ' SQLite storage type from each property's .NET type.
                                SQLUpdate.Parameters.AddWithValue("@LedgerCode", ServiceTypeModel.LedgerCode.ToString)
                                ' Optional references go through CoreFunctions.SetSQLiteNullable
                                ' with a type name, and whatever it returns is what gets bound.
                                ' The same call with "Guid" is used for Manager, AssistantManager,
                                ' NoteOfInterestArea, ResourceServiceType, TeacherActivityType and
                                ' Area, and with "DateTime" for InvoiceFrom.
                                SQLUpdate.Parameters.AddWithValue("@Department", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Department, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@TermsAndConditionsURL", ServiceTypeModel.TermsAndConditionsURL)
                                SQLUpdate.Parameters.AddWithValue("@TermsAndConditions", ServiceTypeModel.TermsAndConditions)
                                SQLUpdate.Parameters.AddWithValue("@FromEmail", ServiceTypeModel.FromEmail)
                                SQLUpdate.Parameters.AddWithValue("@ReplyEmail", ServiceTypeModel.ReplyEmail)
                                SQLUpdate.Parameters.AddWithValue("@EnquiryTelNo", ServiceTypeModel.EnquiryTelNo)
                                SQLUpdate.Parameters.AddWithValue("@OfferDiscountCodes", ServiceTypeModel.OfferDiscountCodes)
                                SQLUpdate.Parameters.AddWithValue("@DaysOffersOpen", ServiceTypeModel.DaysOffersOpen)
                                SQLUpdate.Parameters.AddWithValue("@OfferOpenPeriodText", ServiceTypeModel.OfferOpenPeriodText)
                                SQLUpdate.Parameters.AddWithValue("@OfferNotificationFrequency", ServiceTypeModel.OfferNotificationFrequency)
                                SQLUpdate.Parameters.AddWithValue("@DaysInvitesOpen", ServiceTypeModel.DaysInvitesOpen)
                                SQLUpdate.Parameters.AddWithValue("@InviteOpenPeriodText", ServiceTypeModel.InviteOpenPeriodText)
                                SQLUpdate.Parameters.AddWithValue("@InviteNotificationFrequency", ServiceTypeModel.InviteNotificationFrequency)
                                SQLUpdate.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Manager, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@AssistantManager", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.AssistantManager, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@BookingType", ServiceTypeModel.BookingType)
                                SQLUpdate.Parameters.AddWithValue("@DelegateType1", ServiceTypeModel.DelegateType1)
                                SQLUpdate.Parameters.AddWithValue("@DelegateType2", ServiceTypeModel.DelegateType2)
                                SQLUpdate.Parameters.AddWithValue("@DelegateType3", ServiceTypeModel.DelegateType3)
                                SQLUpdate.Parameters.AddWithValue("@DelegateType4", ServiceTypeModel.DelegateType4)
                                SQLUpdate.Parameters.AddWithValue("@ShowInCatalog", ServiceTypeModel.ShowInCatalog)
                                SQLUpdate.Parameters.AddWithValue("@NoteOfInterestArea", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.NoteOfInterestArea, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@RequestAdditionalContactsIfAdult", ServiceTypeModel.RequestAdditionalContactsIfAdult)
                                SQLUpdate.Parameters.AddWithValue("@MultiActivityDiscountType", ServiceTypeModel.MultiActivityDiscountType)
                                SQLUpdate.Parameters.AddWithValue("@MultiActivityDiscountValue", ServiceTypeModel.MultiActivityDiscountValue)
                                SQLUpdate.Parameters.AddWithValue("@MultiActivityAdultDiscount", ServiceTypeModel.MultiActivityAdultDiscount)
                                SQLUpdate.Parameters.AddWithValue("@MultiActivityDiscountMaxNo", ServiceTypeModel.MultiActivityDiscountMaxNo)
                                SQLUpdate.Parameters.AddWithValue("@SendWithdrawalEmail", ServiceTypeModel.SendWithdrawalEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendTransferEmail", ServiceTypeModel.SendTransferEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendNextLessonEmail", ServiceTypeModel.SendNextLessonEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendWithdrawalAndTransferToTeacherEmail", ServiceTypeModel.SendWithdrawalAndTransferToTeacherEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendResourceAssignedEmail", ServiceTypeModel.SendResourceAssignedEmail)
                                SQLUpdate.Parameters.AddWithValue("@ResourceServiceType", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.ResourceServiceType, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@AssignmentInfo", ServiceTypeModel.AssignmentInfo)
                                SQLUpdate.Parameters.AddWithValue("@ApplicationText", ServiceTypeModel.ApplicationText)
                                SQLUpdate.Parameters.AddWithValue("@AcceptedText", ServiceTypeModel.AcceptedText)
                                SQLUpdate.Parameters.AddWithValue("@OfferAcceptanceInfo", ServiceTypeModel.OfferAcceptanceInfo)
                                SQLUpdate.Parameters.AddWithValue("@WithdrawalEmailText", ServiceTypeModel.WithdrawalEmailText)
                                SQLUpdate.Parameters.AddWithValue("@DirectPurchase", ServiceTypeModel.DirectPurchase)
                                SQLUpdate.Parameters.AddWithValue("@UseOfferProcess", ServiceTypeModel.UseOfferProcess)
                                SQLUpdate.Parameters.AddWithValue("@ProgressSchedules", ServiceTypeModel.ProgressSchedules)
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivities", ServiceTypeModel.ProgressActivities)
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivitiesAutomatically", ServiceTypeModel.ProgressActivitiesAutomatically)
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivitiesReminderPeriod", ServiceTypeModel.ProgressActivitiesReminderPeriod)
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivitiesTimeLimit", ServiceTypeModel.ProgressActivitiesTimeLimit)
                                SQLUpdate.Parameters.AddWithValue("@StartDateOption", ServiceTypeModel.StartDateOption)
                                SQLUpdate.Parameters.AddWithValue("@StartDateOverrun", ServiceTypeModel.StartDateOverrun)
                                SQLUpdate.Parameters.AddWithValue("@StartDateUnderrun", ServiceTypeModel.StartDateUnderrun)
                                SQLUpdate.Parameters.AddWithValue("@InvoiceFrequency", ServiceTypeModel.InvoiceFrequency)
                                SQLUpdate.Parameters.AddWithValue("@AutoSchedule", ServiceTypeModel.AutoSchedule)
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivitiesDiscountsReApply", ServiceTypeModel.ProgressActivitiesDiscountsReApply)
                                SQLUpdate.Parameters.AddWithValue("@IncludeTimeInOfferEmails", ServiceTypeModel.IncludeTimeInOfferEmails)
                                SQLUpdate.Parameters.AddWithValue("@AllowOrganisations", ServiceTypeModel.AllowOrganisations)
                                SQLUpdate.Parameters.AddWithValue("@AllowIndividuals", ServiceTypeModel.AllowIndividuals)
                                SQLUpdate.Parameters.AddWithValue("@TeacherActivityType", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.TeacherActivityType, "Guid"))
                                SQLUpdate.Parameters.AddWithValue("@SendNewApplicationToTeacherEmail", ServiceTypeModel.SendNewApplicationToTeacherEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendScheduleChangeEmail", ServiceTypeModel.SendScheduleChangeEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendCancelEmail", ServiceTypeModel.SendCancelEmail)
                                SQLUpdate.Parameters.AddWithValue("@SendNewApplicationEmail", ServiceTypeModel.SendNewApplicationEmail)
                                SQLUpdate.Parameters.AddWithValue("@WithdrawalRequestText", ServiceTypeModel.WithdrawalRequestText)
                                SQLUpdate.Parameters.AddWithValue("@SignTandCsText", ServiceTypeModel.SignTandCsText)
                                SQLUpdate.Parameters.AddWithValue("@Requires2ndContact", ServiceTypeModel.Requires2ndContact)
                                SQLUpdate.Parameters.AddWithValue("@RequiresDoctorDetails", ServiceTypeModel.RequiresDoctorDetails)
                                SQLUpdate.Parameters.AddWithValue("@AutoGenerateCredits", ServiceTypeModel.AutoGenerateCredits)
                                SQLUpdate.Parameters.AddWithValue("@PupilAbsentSessionsEmailsTrigger", ServiceTypeModel.PupilAbsentSessionsEmailsTrigger)
                                SQLUpdate.Parameters.AddWithValue("@PupilAbsentSessionsMax", ServiceTypeModel.PupilAbsentSessionsMax)
                                SQLUpdate.Parameters.AddWithValue("@RequestDOBIfAdult", ServiceTypeModel.RequestDOBIfAdult)
                                SQLUpdate.Parameters.AddWithValue("@ProgressPlansStatus", ServiceTypeModel.ProgressPlansStatus)
                                SQLUpdate.Parameters.AddWithValue("@RequestChangeInfoText", ServiceTypeModel.RequestChangeInfoText)
                                SQLUpdate.Parameters.AddWithValue("@SendServiceRequestAndChangeEmail", ServiceTypeModel.SendServiceRequestAndChangeEmail)
                                SQLUpdate.Parameters.AddWithValue("@AllowRequestWithdrawal", ServiceTypeModel.AllowRequestWithdrawal)
                                SQLUpdate.Parameters.AddWithValue("@AllowRequestModification", ServiceTypeModel.AllowRequestModification)
                                SQLUpdate.Parameters.AddWithValue("@SLABased", ServiceTypeModel.SLABased)
                                SQLUpdate.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Area, "Guid"))
                                ' InvoiceFrom is the one optional field passed with the "DateTime"
                                ' type name rather than "Guid". Any change to how dates are stored
                                ' must keep this binding and the insert's binding in step.
                                SQLUpdate.Parameters.AddWithValue("@InvoiceFrom", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.InvoiceFrom, "DateTime"))
                                SQLUpdate.Parameters.AddWithValue("@ProgressActivitiesToNewActivityPlan", ServiceTypeModel.ProgressActivitiesToNewActivityPlan)
                                SQLUpdate.Parameters.AddWithValue("@ProgressWhenNoSchool", ServiceTypeModel.ProgressWhenNoSchool)
                                ' Archive is read through RecordCardBaseModel. DirectCast requires
                                ' the model to derive from that type and throws
                                ' InvalidCastException otherwise, which lands in the Catch below
                                ' and ends the batch.
                                SQLUpdate.Parameters.AddWithValue("@Archive", DirectCast(ServiceTypeModel, RecordCardBaseModel).Archive)
                                ' RecordInSync chooses the timestamps. When True, ModifiedDateTime
                                ' is NULL and LastSyncDateTime is set to now. When False,
                                ' ModifiedDateTime is set to now and LastSyncDateTime keeps the
                                ' model's own value. Either way exactly one of the two columns
                                ' receives the current time.
                                If RecordInSync = True Then
                                    SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The time is local (DateTime.Now), stored as text with
                                    ' millisecond precision. A time of 9:05:03 plus 7 ms renders
                                    ' after the date part as 09:05:03.007. Because the format is
                                    ' fixed-width and year-first, text ordering of these values
                                    ' follows time order.
                                    SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                Else
                                    ' The row is stamped as changed now, so its modification time
                                    ' reflects this write rather than anything carried on the
                                    ' model.
                                    SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    ' The model's own sync time is re-rendered in the same text
                                    ' pattern. Unlike ModifiedDateTime in the other branch, this
                                    ' value is never replaced with NULL here.
                                    SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ServiceTypeModel.LastSyncDateTime))
                                End If
                                ' The affected row count is not checked. If no row matched, the
                                ' update still counts as success and the loop moves on.
                                Await SQLUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Update failure is handled like lookup failure. The method marks
                                ' the reply as failed, captures the exception context, attaches
                                ' the update command as documented by ProxyHelper, and returns.
                                ' Earlier writes are rolled back when the transaction is disposed.
                                ServerReply.Success = False
                                ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLUpdate)
                                Return ServerReply
                            End Try
                        Else


                            ' Here the parameter clear sits inside the Try, so even a failure
                            ' while clearing is reported with the insert command attached.
                            Try
                                SQLInsert.Parameters.Clear()
                                ' The key text bound here is the same ToString form the lookup
                                ' used. A later lookup for the same key within this loop will
                                ' therefore find this row.
                                SQLInsert.Parameters.AddWithValue("@ServiceType", ServiceTypeModel.ServiceType.ToString)
                                SQLInsert.Parameters.AddWithValue("@ServiceTypeDsc", ServiceTypeModel.ServiceTypeDsc)
                                SQLInsert.Parameters.AddWithValue("@ServiceTypeTitle", ServiceTypeModel.ServiceTypeTitle)
                                SQLInsert.Parameters.AddWithValue("@ServiceTypeSubTitle", ServiceTypeModel.ServiceTypeSubTitle)
                                SQLInsert.Parameters.AddWithValue("@ServiceTypeCategory", ServiceTypeModel.ServiceTypeCategory)
                                SQLInsert.Parameters.AddWithValue("@ServiceTypeFullDsc", ServiceTypeModel.ServiceTypeFullDsc)
                                SQLInsert.Parameters.AddWithValue("@LedgerCode", ServiceTypeModel.LedgerCode.ToString)
                                SQLInsert.Parameters.AddWithValue("@Department", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Department, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@TermsAndConditionsURL", ServiceTypeModel.TermsAndConditionsURL)
                                SQLInsert.Parameters.AddWithValue("@TermsAndConditions", ServiceTypeModel.TermsAndConditions)
                                SQLInsert.Parameters.AddWithValue("@FromEmail", ServiceTypeModel.FromEmail)
                                SQLInsert.Parameters.AddWithValue("@ReplyEmail", ServiceTypeModel.ReplyEmail)
                                SQLInsert.Parameters.AddWithValue("@EnquiryTelNo", ServiceTypeModel.EnquiryTelNo)
                                SQLInsert.Parameters.AddWithValue("@OfferDiscountCodes", ServiceTypeModel.OfferDiscountCodes)
                                SQLInsert.Parameters.AddWithValue("@DaysOffersOpen", ServiceTypeModel.DaysOffersOpen)
                                SQLInsert.Parameters.AddWithValue("@OfferOpenPeriodText", ServiceTypeModel.OfferOpenPeriodText)
                                SQLInsert.Parameters.AddWithValue("@OfferNotificationFrequency", ServiceTypeModel.OfferNotificationFrequency)
                                SQLInsert.Parameters.AddWithValue("@DaysInvitesOpen", ServiceTypeModel.DaysInvitesOpen)
                                SQLInsert.Parameters.AddWithValue("@InviteOpenPeriodText", ServiceTypeModel.InviteOpenPeriodText)
                                SQLInsert.Parameters.AddWithValue("@InviteNotificationFrequency", ServiceTypeModel.InviteNotificationFrequency)
                                SQLInsert.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Manager, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@AssistantManager", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.AssistantManager, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@BookingType", ServiceTypeModel.BookingType)
                                SQLInsert.Parameters.AddWithValue("@DelegateType1", ServiceTypeModel.DelegateType1)
                                SQLInsert.Parameters.AddWithValue("@DelegateType2", ServiceTypeModel.DelegateType2)
                                SQLInsert.Parameters.AddWithValue("@DelegateType3", ServiceTypeModel.DelegateType3)
                                SQLInsert.Parameters.AddWithValue("@DelegateType4", ServiceTypeModel.DelegateType4)
                                SQLInsert.Parameters.AddWithValue("@ShowInCatalog", ServiceTypeModel.ShowInCatalog)
                                SQLInsert.Parameters.AddWithValue("@NoteOfInterestArea", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.NoteOfInterestArea, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@RequestAdditionalContactsIfAdult", ServiceTypeModel.RequestAdditionalContactsIfAdult)
                                SQLInsert.Parameters.AddWithValue("@MultiActivityDiscountType", ServiceTypeModel.MultiActivityDiscountType)
                                SQLInsert.Parameters.AddWithValue("@MultiActivityDiscountValue", ServiceTypeModel.MultiActivityDiscountValue)
                                SQLInsert.Parameters.AddWithValue("@MultiActivityAdultDiscount", ServiceTypeModel.MultiActivityAdultDiscount)
                                SQLInsert.Parameters.AddWithValue("@MultiActivityDiscountMaxNo", ServiceTypeModel.MultiActivityDiscountMaxNo)
                                SQLInsert.Parameters.AddWithValue("@SendWithdrawalEmail", ServiceTypeModel.SendWithdrawalEmail)
                                SQLInsert.Parameters.AddWithValue("@SendTransferEmail", ServiceTypeModel.SendTransferEmail)
                                SQLInsert.Parameters.AddWithValue("@SendNextLessonEmail", ServiceTypeModel.SendNextLessonEmail)
                                SQLInsert.Parameters.AddWithValue("@SendWithdrawalAndTransferToTeacherEmail", ServiceTypeModel.SendWithdrawalAndTransferToTeacherEmail)
                                SQLInsert.Parameters.AddWithValue("@SendResourceAssignedEmail", ServiceTypeModel.SendResourceAssignedEmail)
                                SQLInsert.Parameters.AddWithValue("@ResourceServiceType", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.ResourceServiceType, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@AssignmentInfo", ServiceTypeModel.AssignmentInfo)
                                SQLInsert.Parameters.AddWithValue("@ApplicationText", ServiceTypeModel.ApplicationText)
                                SQLInsert.Parameters.AddWithValue("@AcceptedText", ServiceTypeModel.AcceptedText)
                                SQLInsert.Parameters.AddWithValue("@OfferAcceptanceInfo", ServiceTypeModel.OfferAcceptanceInfo)
                                SQLInsert.Parameters.AddWithValue("@WithdrawalEmailText", ServiceTypeModel.WithdrawalEmailText)
                                SQLInsert.Parameters.AddWithValue("@DirectPurchase", ServiceTypeModel.DirectPurchase)
                                SQLInsert.Parameters.AddWithValue("@UseOfferProcess", ServiceTypeModel.UseOfferProcess)
                                SQLInsert.Parameters.AddWithValue("@ProgressSchedules", ServiceTypeModel.ProgressSchedules)
                                SQLInsert.Parameters.AddWithValue("@ProgressActivities", ServiceTypeModel.ProgressActivities)
                                SQLInsert.Parameters.AddWithValue("@ProgressActivitiesAutomatically", ServiceTypeModel.ProgressActivitiesAutomatically)
                                SQLInsert.Parameters.AddWithValue("@ProgressActivitiesReminderPeriod", ServiceTypeModel.ProgressActivitiesReminderPeriod)
                                SQLInsert.Parameters.AddWithValue("@ProgressActivitiesTimeLimit", ServiceTypeModel.ProgressActivitiesTimeLimit)
                                SQLInsert.Parameters.AddWithValue("@StartDateOption", ServiceTypeModel.StartDateOption)
                                SQLInsert.Parameters.AddWithValue("@StartDateOverrun", ServiceTypeModel.StartDateOverrun)
                                SQLInsert.Parameters.AddWithValue("@StartDateUnderrun", ServiceTypeModel.StartDateUnderrun)
                                SQLInsert.Parameters.AddWithValue("@InvoiceFrequency", ServiceTypeModel.InvoiceFrequency)
                                SQLInsert.Parameters.AddWithValue("@AutoSchedule", ServiceTypeModel.AutoSchedule)
                                SQLInsert.Parameters.AddWithValue("@ProgressActivitiesDiscountsReApply", ServiceTypeModel.ProgressActivitiesDiscountsReApply)
                                SQLInsert.Parameters.AddWithValue("@IncludeTimeInOfferEmails", ServiceTypeModel.IncludeTimeInOfferEmails)
                                SQLInsert.Parameters.AddWithValue("@AllowOrganisations", ServiceTypeModel.AllowOrganisations)
                                SQLInsert.Parameters.AddWithValue("@AllowIndividuals", ServiceTypeModel.AllowIndividuals)
                                SQLInsert.Parameters.AddWithValue("@TeacherActivityType", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.TeacherActivityType, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@SendNewApplicationToTeacherEmail", ServiceTypeModel.SendNewApplicationToTeacherEmail)
                                SQLInsert.Parameters.AddWithValue("@SendScheduleChangeEmail", ServiceTypeModel.SendScheduleChangeEmail)
                                SQLInsert.Parameters.AddWithValue("@SendCancelEmail", ServiceTypeModel.SendCancelEmail)
                                SQLInsert.Parameters.AddWithValue("@SendNewApplicationEmail", ServiceTypeModel.SendNewApplicationEmail)
                                SQLInsert.Parameters.AddWithValue("@WithdrawalRequestText", ServiceTypeModel.WithdrawalRequestText)
                                SQLInsert.Parameters.AddWithValue("@SignTandCsText", ServiceTypeModel.SignTandCsText)
                                SQLInsert.Parameters.AddWithValue("@Requires2ndContact", ServiceTypeModel.Requires2ndContact)
                                SQLInsert.Parameters.AddWithValue("@RequiresDoctorDetails", ServiceTypeModel.RequiresDoctorDetails)
                                SQLInsert.Parameters.AddWithValue("@AutoGenerateCredits", ServiceTypeModel.AutoGenerateCredits)
                                SQLInsert.Parameters.AddWithValue("@PupilAbsentSessionsEmailsTrigger", ServiceTypeModel.PupilAbsentSessionsEmailsTrigger)
                                SQLInsert.Parameters.AddWithValue("@PupilAbsentSessionsMax", ServiceTypeModel.PupilAbsentSessionsMax)
                                SQLInsert.Parameters.AddWithValue("@RequestDOBIfAdult", ServiceTypeModel.RequestDOBIfAdult)
                                SQLInsert.Parameters.AddWithValue("@ProgressPlansStatus", ServiceTypeModel.ProgressPlansStatus)
                                SQLInsert.Parameters.AddWithValue("@RequestChangeInfoText", ServiceTypeModel.RequestChangeInfoText)
                                SQLInsert.Parameters.AddWithValue("@SendServiceRequestAndChangeEmail", ServiceTypeModel.SendServiceRequestAndChangeEmail)
                                SQLInsert.Parameters.AddWithValue("@AllowRequestWithdrawal", ServiceTypeModel.AllowRequestWithdrawal)
                                SQLInsert.Parameters.AddWithValue("@AllowRequestModification", ServiceTypeModel.AllowRequestModification)
                                SQLInsert.Parameters.AddWithValue("@SLABased", ServiceTypeModel.SLABased)
                                ' Area uses the same Guid nullable conversion as in the update
                                ' branch. Both branches must bind identical values so a row ends
                                ' the same whether it was inserted or updated.
                                SQLInsert.Parameters.AddWithValue("@Area", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.Area, "Guid"))
                                SQLInsert.Parameters.AddWithValue("@InvoiceFrom", CoreFunctions.SetSQLiteNullable(ServiceTypeModel.InvoiceFrom, "DateTime"))
                                SQLInsert.Parameters.AddWithValue("@ProgressActivitiesToNewActivityPlan", ServiceTypeModel.ProgressActivitiesToNewActivityPlan)
                                SQLInsert.Parameters.AddWithValue("@ProgressWhenNoSchool", ServiceTypeModel.ProgressWhenNoSchool)
                                ' This is the same cast as in the update branch. A model that does
                                ' not derive from RecordCardBaseModel fails here and is reported
                                ' with the insert command.
                                SQLInsert.Parameters.AddWithValue("@Archive", DirectCast(ServiceTypeModel, RecordCardBaseModel).Archive)
                                ' The timestamp rule matches the update branch. With RecordInSync
                                ' True, a newly inserted row starts with no modification time and
                                ' a sync time of now. With False, it gets a modification time of
                                ' now and the model's sync time.
                                If RecordInSync = True Then
                                    SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                Else
                                    SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    ' The model's sync time is formatted in the same text pattern
                                    ' as the generated timestamps, so values from both sources
                                    ' compare consistently as text.
                                    SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ServiceTypeModel.LastSyncDateTime))
                                End If
                                ' RecordDeleted needs no binding because the SQL supplies 0. Any
                                ' constraint or type error raised by the insert is caught just
                                ' below.
                                Await SQLInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' Insert failure follows the same pattern as the other handlers.
                                ' The method records the failure, documents the insert command
                                ' with this model's bindings, and returns without committing,
                                ' which discards the batch's earlier writes.
                                ServerReply.Success = False
                                ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLInsert)
                                Return ServerReply
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' The outer failure path attaches the connection string rather than a command,
                    ' since the error did not come from executing one of the three statements.
                    ServerReply.Success = False
                    ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = "Connection String : " & DBConnection.Connection.ConnectionString
                    ' The Return skips Commit, so the transaction is disposed uncommitted and no
                    ' write from this call persists.
                    Return ServerReply
                End Try
                ' Commit is reached only after every model has been looked up and written without
                ' error. Only at this point do the batch's writes become permanent, all together.
                SQLTrans.Commit()
            End Using
        End Using


        ' This point is reached only after a successful commit, and the reply is returned as it
        ' was constructed.
        Return ServerReply


    End Function

End Class

#End Region
