' Writes a batch of service type records received for synchronisation into the local SQLite store,
' choosing per record between updating the existing row and inserting a new one. The single method
' validates the local table, then builds one existence check, one update and one insert command on
' the shared local connection. It walks the list in order, reusing those three commands and
' rebinding their parameters for every record. The RecordInSync flag decides which of
' ModifiedDateTime and LastSyncDateTime is stamped with the current time. Processing stops at the
' first failing statement, and the reply context carries the error details back to the caller.
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Data.Common


Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

#Region "Updae List to Synchronised"
    ''' <summary>
    ''' RecordInSync True marks written rows as matching the server: ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now. False treats them as local edits: ModifiedDateTime is set to
    ''' now and the model's own LastSyncDateTime is kept. UseMasterDatabase sends every statement to
    ''' the Master variant of the table. The returned context holds the error of the first statement
    ''' that failed. Records written before it stay written, since no transaction is started here.
    ''' </summary>
    Public Async Function UpdateServiceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncServiceTypeModels As List(Of syncServiceTypeModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        ' Validation receives the same table choice as the statements below. A failure returns
        ' before any command is built or any record is touched.
        Dim localValidationStatus = Me.ValidateLocalTable(UseMasterDatabase)
        If Not localValidationStatus.Success Then
            Return localValidationStatus.ToServerReplyContext
        End If

        ' Decides per record whether the update or the insert path runs. It is reset at the top of
        ' each iteration so that one record's result never carries into the next.
        Dim lclRowPresent As Boolean

        ' The table name is concatenated into the SQL text rather than bound as a parameter,
        ' because SQL parameters can only stand for values. With UseMasterDatabase the name
        ' becomes tblServiceTypeMaster.
        Dim lclTable = "tblServiceType"
        If UseMasterDatabase Then lclTable += "Master"

        'SQL Statements
        Dim updateRecordCheckCommand As SqliteCommand = New SqliteCommand("Select [ServiceType] from " & lclTable & " where ServiceType = @ServiceType", LocalDatabase.LocalDatabaseConnection)
        ' The existence check selects only the key column. Any returned row counts as present, so
        ' the column values themselves are never read.
        updateRecordCheckCommand.CommandType = CommandType.Text

        ' Every column, the key included, is rewritten from the model, and the WHERE clause
        ' matches on the same @ServiceType value, so the key stays as it was. RecordDeleted is not
        ' in the SET list, so an update leaves its stored value untouched.
        Dim updateCommand As SqliteCommand = New SqliteCommand("Update " & lclTable & " " _
                                                            & "Set [ServiceType] = @ServiceType,[ServiceTypeDsc] = @ServiceTypeDsc,[ServiceTypeCategory] = @ServiceTypeCategory,[Department] = @Department,[TermsAndConditionsURL] = @TermsAndConditionsURL,[TermsAndConditions] = @TermsAndConditions,[FromEmail] = @FromEmail,[ReplyEmail] = @ReplyEmail,[EnquiryTelNo] = @EnquiryTelNo,[OfferDiscountCodes] = @OfferDiscountCodes,[OfferBursary] = @OfferBursary,[Require2ndContact] = @Require2ndContact,[EmailTemplateApplicationSuccess] = @EmailTemplateApplicationSuccess,[EmailTemplateWelcomeMessage] = @EmailTemplateWelcomeMessage,[EmailTemplateWithdrawalProcessed] = @EmailTemplateWithdrawalProcessed,[EmailTemplateApplicationAccepted] = @EmailTemplateApplicationAccepted,[EmailTemplateApplicationForApprovalSucesss] = @EmailTemplateApplicationForApprovalSucesss,[EmailTemplateApplicationRejected] = @EmailTemplateApplicationRejected,[EmailTemplateWaitingList] = @EmailTemplateWaitingList,[EmailTemplateWaitingListInvitation] = @EmailTemplateWaitingListInvitation,[EmailTemplateStudyOffer] = @EmailTemplateStudyOffer,[EmailTemplateStudyAccepted] = @EmailTemplateStudyAccepted,[DaysEvaluationOffersOpen] = @DaysEvaluationOffersOpen,[DaysWaitingListInvitesOpen] = @DaysWaitingListInvitesOpen,[InviteOpenPeriodText] = @InviteOpenPeriodText,[Manager] = @Manager,[AssistantManager] = @AssistantManager,[BookingType] = @BookingType,[RequestMedicalNotes] = @RequestMedicalNotes,[RequestSpecialAccess] = @RequestSpecialAccess,[RequestPupilConsents] = @RequestPupilConsents,[RequestShareInfo] = @RequestShareInfo,[RequestEthnicity] = @RequestEthnicity,[RequestFSM] = @RequestFSM,[RequestLAC] = @RequestLAC,[RequestSEN] = @RequestSEN,[RequestPupilSchool] = @RequestPupilSchool,[RequestHasBeenInCare] = @RequestHasBeenInCare,[RequestIsCarer] = @RequestIsCarer,[RequestInterest] = @RequestInterest,[RequestNationality] = @RequestNationality,[DelegateType1] = @DelegateType1,[DelegateType2] = @DelegateType2,[DelegateType3] = @DelegateType3,[DelegateType4] = @DelegateType4,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime " _
                                                            & "Where  [ServiceType]= @ServiceType", LocalDatabase.LocalDatabaseConnection)
        updateCommand.CommandType = CommandType.Text


        ' The column list and the value list must keep the same order and length. RecordDeleted is
        ' written as a literal 0, so every inserted row starts undeleted, while the update path
        ' never touches that column.
        Dim insertCommand As SqliteCommand = New SqliteCommand("Insert into " & lclTable & "([ServiceType],[ServiceTypeDsc],[ServiceTypeCategory],[Department],[TermsAndConditionsURL],[TermsAndConditions],[FromEmail],[ReplyEmail],[EnquiryTelNo],[OfferDiscountCodes],[OfferBursary],[Require2ndContact],[EmailTemplateApplicationSuccess],[EmailTemplateWelcomeMessage],[EmailTemplateWithdrawalProcessed],[EmailTemplateApplicationAccepted],[EmailTemplateApplicationForApprovalSucesss],[EmailTemplateApplicationRejected],[EmailTemplateWaitingList],[EmailTemplateWaitingListInvitation],[EmailTemplateStudyOffer],[EmailTemplateStudyAccepted],[DaysEvaluationOffersOpen],[DaysWaitingListInvitesOpen],[InviteOpenPeriodText],[Manager],[AssistantManager],[BookingType],[RequestMedicalNotes],[RequestSpecialAccess],[RequestPupilConsents],[RequestShareInfo],[RequestEthnicity],[RequestFSM],[RequestLAC],[RequestSEN],[RequestPupilSchool],[RequestHasBeenInCare],[RequestIsCarer],[RequestInterest],[RequestNationality],[DelegateType1],[DelegateType2],[DelegateType3],[DelegateType4],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ServiceType,@ServiceTypeDsc,@ServiceTypeCategory,@Department,@TermsAndConditionsURL,@TermsAndConditions,@FromEmail,@ReplyEmail,@EnquiryTelNo,@OfferDiscountCodes,@OfferBursary,@Require2ndContact,@EmailTemplateApplicationSuccess,@EmailTemplateWelcomeMessage,@EmailTemplateWithdrawalProcessed,@EmailTemplateApplicationAccepted,@EmailTemplateApplicationForApprovalSucesss,@EmailTemplateApplicationRejected,@EmailTemplateWaitingList,@EmailTemplateWaitingListInvitation,@EmailTemplateStudyOffer,@EmailTemplateStudyAccepted,@DaysEvaluationOffersOpen,@DaysWaitingListInvitesOpen,@InviteOpenPeriodText,@Manager,@AssistantManager,@BookingType,@RequestMedicalNotes,@RequestSpecialAccess,@RequestPupilConsents,@RequestShareInfo,@RequestEthnicity,@RequestFSM,@RequestLAC,@RequestSEN,@RequestPupilSchool,@RequestHasBeenInCare,@RequestIsCarer,@RequestInterest,@RequestNationality,@DelegateType1,@DelegateType2,@DelegateType3,@DelegateType4,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCommand.CommandType = CommandType.Text

        ' All three error paths share this context. When the list is empty it is returned
        ' unchanged, so its success value in that case is whatever a new ServerReplyContext starts
        ' with.
        Dim returnContext As New ServerReplyContext
        Try

            ' Records are processed one at a time in list order. Outside a new database, a
            ' duplicate key later in the list finds the row inserted earlier and takes the update
            ' path, so the last occurrence's values win.
            For Each parsedModel In syncServiceTypeModels
                lclRowPresent = False       'reset for next Row

                ' No row can exist yet on a freshly created database. The select is therefore
                ' skipped and every record goes straight to insert, which saves one query per
                ' record.
                If LocalDatabase.IsNewDatabase Then
                    'No need to check it's a new database
                    lclRowPresent = False
                Else
                    ' Clearing is needed because the command object is reused across iterations.
                    ' Without it, the second record would add a second @ServiceType parameter to
                    ' the command.
                    updateRecordCheckCommand.Parameters.Clear()
                    ' The key is bound in its string form, the same way the update and insert
                    ' paths bind it, so the lookup compares like with like.
                    updateRecordCheckCommand.Parameters.AddWithValue("@ServiceType", parsedModel.ServiceType.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await updateRecordCheckCommand.ExecuteReaderAsync
                            ' The loop only drains the reader. One row or several both leave the
                            ' flag True, and no row leaves it False.
                            While sdr.Read
                                lclRowPresent = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed lookup aborts the whole batch at once. The Finally block below
                        ' still disposes all three commands despite this early Return.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateRecordCheckCommand)
                        Return returnContext
                    End Try
                End If


                If lclRowPresent Then
                    ' The command is reused, so the parameters from the previously updated record
                    ' are removed before rebinding.
                    updateCommand.Parameters.Clear()

                    Try
                        updateCommand.Parameters.AddWithValue("@ServiceType", parsedModel.ServiceType.ToString)
                        updateCommand.Parameters.AddWithValue("@ServiceTypeDsc", parsedModel.ServiceTypeDsc)
                        updateCommand.Parameters.AddWithValue("@ServiceTypeCategory", parsedModel.ServiceTypeCategory)
                        ' Guid-typed references (department, email templates, manager and
                        ' assistant manager) go through ProxyHelper.SetSQLiteNullable with a
                        ' "Guid" hint instead of being bound directly. Text, flag and number
                        ' fields are bound exactly as they come from the model.
                        updateCommand.Parameters.AddWithValue("@Department", ProxyHelper.SetSQLiteNullable(parsedModel.Department, "Guid"))
                        updateCommand.Parameters.AddWithValue("@TermsAndConditionsURL", parsedModel.TermsAndConditionsURL)
                        updateCommand.Parameters.AddWithValue("@TermsAndConditions", parsedModel.TermsAndConditions)
                        updateCommand.Parameters.AddWithValue("@FromEmail", parsedModel.FromEmail)
                        updateCommand.Parameters.AddWithValue("@ReplyEmail", parsedModel.ReplyEmail)
                        updateCommand.Parameters.AddWithValue("@EnquiryTelNo", parsedModel.EnquiryTelNo)
                        updateCommand.Parameters.AddWithValue("@OfferDiscountCodes", parsedModel.OfferDiscountCodes)
                        updateCommand.Parameters.AddWithValue("@OfferBursary", parsedModel.OfferBursary)
                        updateCommand.Parameters.AddWithValue("@Require2ndContact", parsedModel.Require2ndContact)
                        updateCommand.Parameters.AddWithValue("@EmailTemplateApplicationSuccess", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationSuccess, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateWelcomeMessage", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWelcomeMessage, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateWithdrawalProcessed", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWithdrawalProcessed, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateApplicationAccepted", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationAccepted, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateApplicationForApprovalSucesss", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationForApprovalSucesss, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateApplicationRejected", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationRejected, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateWaitingList", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWaitingList, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateWaitingListInvitation", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWaitingListInvitation, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateStudyOffer", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateStudyOffer, "Guid"))
                        updateCommand.Parameters.AddWithValue("@EmailTemplateStudyAccepted", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateStudyAccepted, "Guid"))
                        updateCommand.Parameters.AddWithValue("@DaysEvaluationOffersOpen", parsedModel.DaysEvaluationOffersOpen)
                        updateCommand.Parameters.AddWithValue("@DaysWaitingListInvitesOpen", parsedModel.DaysWaitingListInvitesOpen)
                        updateCommand.Parameters.AddWithValue("@InviteOpenPeriodText", parsedModel.InviteOpenPeriodText)
                        updateCommand.Parameters.AddWithValue("@Manager", ProxyHelper.SetSQLiteNullable(parsedModel.Manager, "Guid"))
                        updateCommand.Parameters.AddWithValue("@AssistantManager", ProxyHelper.SetSQLiteNullable(parsedModel.AssistantManager, "Guid"))
                        updateCommand.Parameters.AddWithValue("@BookingType", parsedModel.BookingType)
                        updateCommand.Parameters.AddWithValue("@RequestMedicalNotes", parsedModel.RequestMedicalNotes)
                        updateCommand.Parameters.AddWithValue("@RequestSpecialAccess", parsedModel.RequestSpecialAccess)
                        updateCommand.Parameters.AddWithValue("@RequestPupilConsents", parsedModel.RequestPupilConsents)
                        updateCommand.Parameters.AddWithValue("@RequestShareInfo", parsedModel.RequestShareInfo)
                        updateCommand.Parameters.AddWithValue("@RequestEthnicity", parsedModel.RequestEthnicity)
                        updateCommand.Parameters.AddWithValue("@RequestFSM", parsedModel.RequestFSM)
                        updateCommand.Parameters.AddWithValue("@RequestLAC", parsedModel.RequestLAC)
                        updateCommand.Parameters.AddWithValue("@RequestSEN", parsedModel.RequestSEN)
                        updateCommand.Parameters.AddWithValue("@RequestPupilSchool", parsedModel.RequestPupilSchool)
                        updateCommand.Parameters.AddWithValue("@RequestHasBeenInCare", parsedModel.RequestHasBeenInCare)
                        updateCommand.Parameters.AddWithValue("@RequestIsCarer", parsedModel.RequestIsCarer)
                        updateCommand.Parameters.AddWithValue("@RequestInterest", parsedModel.RequestInterest)
                        updateCommand.Parameters.AddWithValue("@RequestNationality", parsedModel.RequestNationality)
                        updateCommand.Parameters.AddWithValue("@DelegateType1", parsedModel.DelegateType1)
                        updateCommand.Parameters.AddWithValue("@DelegateType2", parsedModel.DelegateType2)
                        updateCommand.Parameters.AddWithValue("@DelegateType3", parsedModel.DelegateType3)
                        updateCommand.Parameters.AddWithValue("@DelegateType4", parsedModel.DelegateType4)
                        updateCommand.Parameters.AddWithValue("@Archive", parsedModel.Archive)

                        ' Both timestamps are written as text in the yyyy-MM-dd HH:mm form from
                        ' the local clock, so seconds are dropped: a record stamped at 14:05:59 is
                        ' stored with 14:05 as its time. In sync, the modified marker is cleared
                        ' with DBNull so the row no longer looks locally changed.
                        If RecordInSync Then
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            ' Out of sync, the row is marked as modified now, while its last sync
                            ' time comes from the model and is formatted the same way.
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", parsedModel.LastSyncDateTime))
                        End If

                        Await updateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' Like a lookup failure, a failed update returns at once with the
                        ' command's details attached. Later records in the list are not attempted.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                        Return returnContext
                    End Try
                Else
                    Try
                        ' Cleared first so that parameters from the previously inserted record do
                        ' not accumulate on the reused command.
                        insertCommand.Parameters.Clear()


                        ' The same model fields and helper conversions as in the update path are
                        ' bound here. A new column needs a matching change in both parameter
                        ' blocks and both SQL texts.
                        insertCommand.Parameters.AddWithValue("@ServiceType", parsedModel.ServiceType.ToString)
                        insertCommand.Parameters.AddWithValue("@ServiceTypeDsc", parsedModel.ServiceTypeDsc)
                        insertCommand.Parameters.AddWithValue("@ServiceTypeCategory", parsedModel.ServiceTypeCategory)
                        insertCommand.Parameters.AddWithValue("@Department", ProxyHelper.SetSQLiteNullable(parsedModel.Department, "Guid"))
                        insertCommand.Parameters.AddWithValue("@TermsAndConditionsURL", parsedModel.TermsAndConditionsURL)
                        insertCommand.Parameters.AddWithValue("@TermsAndConditions", parsedModel.TermsAndConditions)
                        insertCommand.Parameters.AddWithValue("@FromEmail", parsedModel.FromEmail)
                        insertCommand.Parameters.AddWithValue("@ReplyEmail", parsedModel.ReplyEmail)
                        insertCommand.Parameters.AddWithValue("@EnquiryTelNo", parsedModel.EnquiryTelNo)
                        insertCommand.Parameters.AddWithValue("@OfferDiscountCodes", parsedModel.OfferDiscountCodes)
                        insertCommand.Parameters.AddWithValue("@OfferBursary", parsedModel.OfferBursary)
                        insertCommand.Parameters.AddWithValue("@Require2ndContact", parsedModel.Require2ndContact)
                        insertCommand.Parameters.AddWithValue("@EmailTemplateApplicationSuccess", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationSuccess, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateWelcomeMessage", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWelcomeMessage, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateWithdrawalProcessed", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWithdrawalProcessed, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateApplicationAccepted", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationAccepted, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateApplicationForApprovalSucesss", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationForApprovalSucesss, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateApplicationRejected", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateApplicationRejected, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateWaitingList", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWaitingList, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateWaitingListInvitation", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateWaitingListInvitation, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateStudyOffer", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateStudyOffer, "Guid"))
                        insertCommand.Parameters.AddWithValue("@EmailTemplateStudyAccepted", ProxyHelper.SetSQLiteNullable(parsedModel.EmailTemplateStudyAccepted, "Guid"))
                        insertCommand.Parameters.AddWithValue("@DaysEvaluationOffersOpen", parsedModel.DaysEvaluationOffersOpen)
                        insertCommand.Parameters.AddWithValue("@DaysWaitingListInvitesOpen", parsedModel.DaysWaitingListInvitesOpen)
                        insertCommand.Parameters.AddWithValue("@InviteOpenPeriodText", parsedModel.InviteOpenPeriodText)
                        insertCommand.Parameters.AddWithValue("@Manager", ProxyHelper.SetSQLiteNullable(parsedModel.Manager, "Guid"))
                        insertCommand.Parameters.AddWithValue("@AssistantManager", ProxyHelper.SetSQLiteNullable(parsedModel.AssistantManager, "Guid"))
                        insertCommand.Parameters.AddWithValue("@BookingType", parsedModel.BookingType)
                        insertCommand.Parameters.AddWithValue("@RequestMedicalNotes", parsedModel.RequestMedicalNotes)
                        insertCommand.Parameters.AddWithValue("@RequestSpecialAccess", parsedModel.RequestSpecialAccess)
                        insertCommand.Parameters.AddWithValue("@RequestPupilConsents", parsedModel.RequestPupilConsents)
                        insertCommand.Parameters.AddWithValue("@RequestShareInfo", parsedModel.RequestShareInfo)
                        insertCommand.Parameters.AddWithValue("@RequestEthnicity", parsedModel.RequestEthnicity)
                        insertCommand.Parameters.AddWithValue("@RequestFSM", parsedModel.RequestFSM)
                        insertCommand.Parameters.AddWithValue("@RequestLAC", parsedModel.RequestLAC)
                        insertCommand.Parameters.AddWithValue("@RequestSEN", parsedModel.RequestSEN)
                        insertCommand.Parameters.AddWithValue("@RequestPupilSchool", parsedModel.RequestPupilSchool)
                        insertCommand.Parameters.AddWithValue("@RequestHasBeenInCare", parsedModel.RequestHasBeenInCare)
                        insertCommand.Parameters.AddWithValue("@RequestIsCarer", parsedModel.RequestIsCarer)
                        insertCommand.Parameters.AddWithValue("@RequestInterest", parsedModel.RequestInterest)
                        insertCommand.Parameters.AddWithValue("@RequestNationality", parsedModel.RequestNationality)
                        insertCommand.Parameters.AddWithValue("@DelegateType1", parsedModel.DelegateType1)
                        insertCommand.Parameters.AddWithValue("@DelegateType2", parsedModel.DelegateType2)
                        insertCommand.Parameters.AddWithValue("@DelegateType3", parsedModel.DelegateType3)
                        insertCommand.Parameters.AddWithValue("@DelegateType4", parsedModel.DelegateType4)
                        insertCommand.Parameters.AddWithValue("@Archive", parsedModel.Archive)

                        ' The same timestamp rule as in the update path applies, so a record gets
                        ' identical sync markers whichever branch wrote it.
                        If RecordInSync Then
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", parsedModel.LastSyncDateTime))
                        End If

                        Await insertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For instead of Return. The
                        ' outcome is the same, because only the Finally block and the final Return
                        ' of this context come after the loop.
                        returnContext.Success = False
                        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                        Exit For
                    End Try
                End If
            Next parsedModel
        Catch ex As Exception
            ' Reached for failures outside the per-statement handlers, for example when a Nothing
            ' list makes For Each throw. The connection string is attached here instead of a
            ' command description.
            returnContext.Success = False
            returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the Return statements inside the loop, so the three
            ' commands are released whichever path ends the method. The shared connection itself
            ' is not disposed here.
            updateRecordCheckCommand.Dispose()
            updateCommand.Dispose()
            insertCommand.Dispose()
        End Try

        ' Reached after a full pass over the list, after Exit For on an insert failure, or after
        ' the outer handler.
        Return returnContext
    End Function
#End Region

End Class
