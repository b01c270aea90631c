' Sends the pending change for one service type to a proxy that the caller supplies. The method
' reads the change state of the base class's ItemModel. For an added or modified item, it copies
' this view model's editable properties into a new ServiceTypeModel and passes that model to the
' proxy's update call. For a deleted item, it passes only the ServiceType key to the proxy's
' delete call. The view model holds no proxy of its own, so each call depends on the instance that
' is passed in.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports System.Collections.Concurrent

Partial Public Class ServiceTypeViewModel


    ''' <summary>
    ''' Completes without touching the proxy when the item is neither added, modified nor deleted.
    ''' Each proxy call is awaited, so an exception from the proxy surfaces through the returned
    ''' task rather than being lost.
    ''' </summary>
    Async Function UpdateLKDataAsync(ServiceTypeProxy As ServiceTypeProxy) As Task
        ' Added-or-modified is tested before deleted. An item flagged both ways is therefore sent
        ' as an update and never as a delete.
        If MyBase.ItemModel.WasAddedOrModified Then
            ' A new model is built on every call. Any ServiceTypeModel member that is not assigned
            ' here or in the lines below keeps its default value in what the proxy receives.
            Dim model As ServiceTypeModel = New ServiceTypeModel() With {
                .ServiceType = ServiceType,
                .ServiceTypeDsc = ServiceTypeDsc,
                .ServiceTypeTitle = ServiceTypeTitle,
                .ServiceTypeSubTitle = ServiceTypeSubTitle,
                .ServiceTypeCategory = ServiceTypeCategory,
                .ServiceTypeFullDsc = ServiceTypeFullDsc,
                .LedgerCode = LedgerCode,
                .Department = Department,
                .TermsAndConditionsURL = TermsAndConditionsURL,
                .TermsAndConditions = TermsAndConditions,
                .FromEmail = FromEmail,
                .ReplyEmail = ReplyEmail,
                .EnquiryTelNo = EnquiryTelNo,
                .OfferDiscountCodes = OfferDiscountCodes,
                .DaysOffersOpen = DaysOffersOpen,
                .OfferOpenPeriodText = OfferOpenPeriodText,
                .OfferNotificationFrequency = OfferNotificationFrequency,
                .DaysInvitesOpen = DaysInvitesOpen,
                .InviteOpenPeriodText = InviteOpenPeriodText,
                .InviteNotificationFrequency = InviteNotificationFrequency,
                .Manager = Manager,
                .AssistantManager = AssistantManager
            }

            ' BookingType is the only property read through its Value member. Every other member
            ' is assigned directly from the view model property of the same name.
            model.BookingType = BookingType.Value
            model.DelegateType1 = DelegateType1
            model.DelegateType2 = DelegateType2
            model.DelegateType3 = DelegateType3
            model.DelegateType4 = DelegateType4
            model.ShowInCatalog = ShowInCatalog
            model.NoteOfInterestArea = NoteOfInterestArea
            model.RequestAdditionalContactsIfAdult = RequestAdditionalContactsIfAdult
            ' The four MultiActivity discount settings reach the model exactly as the view model
            ' holds them. No range or consistency check happens on this path.
            model.MultiActivityDiscountType = MultiActivityDiscountType
            model.MultiActivityDiscountValue = MultiActivityDiscountValue
            model.MultiActivityAdultDiscount = MultiActivityAdultDiscount
            model.MultiActivityDiscountMaxNo = MultiActivityDiscountMaxNo
            model.SendWithdrawalEmail = SendWithdrawalEmail
            model.SendTransferEmail = SendTransferEmail
            model.SendNextLessonEmail = SendNextLessonEmail
            model.SendWithdrawalAndTransferToTeacherEmail = SendWithdrawalAndTransferToTeacherEmail
            model.SendResourceAssignedEmail = SendResourceAssignedEmail
            model.ResourceServiceType = ResourceServiceType
            model.AssignmentInfo = AssignmentInfo
            model.ApplicationText = ApplicationText
            model.AcceptedText = AcceptedText
            model.OfferAcceptanceInfo = OfferAcceptanceInfo
            model.WithdrawalEmailText = WithdrawalEmailText
            model.DirectPurchase = DirectPurchase
            model.UseOfferProcess = UseOfferProcess
            model.ProgressSchedules = ProgressSchedules
            model.ProgressActivities = ProgressActivities
            model.ProgressActivitiesAutomatically = ProgressActivitiesAutomatically
            model.ProgressActivitiesReminderPeriod = ProgressActivitiesReminderPeriod
            model.ProgressActivitiesTimeLimit = ProgressActivitiesTimeLimit
            model.StartDateOption = StartDateOption
            model.StartDateOverrun = StartDateOverrun
            model.StartDateUnderrun = StartDateUnderrun
            model.InvoiceFrequency = InvoiceFrequency
            model.AutoSchedule = AutoSchedule
            model.ProgressActivitiesDiscountsReApply = ProgressActivitiesDiscountsReApply
            model.IncludeTimeInOfferEmails = IncludeTimeInOfferEmails
            model.AllowOrganisations = AllowOrganisations
            model.AllowIndividuals = AllowIndividuals
            model.TeacherActivityType = TeacherActivityType
            model.SendNewApplicationToTeacherEmail = SendNewApplicationToTeacherEmail
            model.SendScheduleChangeEmail = SendScheduleChangeEmail
            model.SendCancelEmail = SendCancelEmail
            model.SendNewApplicationEmail = SendNewApplicationEmail
            model.WithdrawalRequestText = WithdrawalRequestText
            model.SignTandCsText = SignTandCsText
            model.Requires2ndContact = Requires2ndContact
            model.RequiresDoctorDetails = RequiresDoctorDetails
            model.AutoGenerateCredits = AutoGenerateCredits
            model.PupilAbsentSessionsEmailsTrigger = PupilAbsentSessionsEmailsTrigger
            model.PupilAbsentSessionsMax = PupilAbsentSessionsMax
            model.RequestDOBIfAdult = RequestDOBIfAdult
            model.ProgressPlansStatus = ProgressPlansStatus
            model.RequestChangeInfoText = RequestChangeInfoText
            model.SendServiceRequestAndChangeEmail = SendServiceRequestAndChangeEmail
            model.AllowRequestWithdrawal = AllowRequestWithdrawal
            model.AllowRequestModification = AllowRequestModification
            model.SLABased = SLABased
            model.Area = Area
            model.InvoiceFrom = InvoiceFrom
            model.ProgressActivitiesToNewActivityPlan = ProgressActivitiesToNewActivityPlan
            model.ProgressWhenNoSchool = ProgressWhenNoSchool
            ' Archive is sent like any other field. Archiving an item therefore goes through the
            ' update call, not through DeleteServiceTypeToSyncAsync.
            model.Archive = Archive

            ' Sends the assembled model with the literal True, the same first argument the delete
            ' call below uses.
            Await ServiceTypeProxy.UpdateServiceTypeToSyncAsync(True, model)
        ElseIf MyBase.ItemModel.WasDeleted Then
            ' A delete needs only the ServiceType key, so none of the other properties are read on
            ' this path.
            Await ServiceTypeProxy.DeleteServiceTypeToSyncAsync(True, ServiceType)
        End If
    End Function

End Class
