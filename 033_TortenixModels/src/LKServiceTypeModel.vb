Imports Tortenix.Core

''' <summary>
''' Lookup row of ServiceType as the data proxy's local table holds it; the field names match
''' syncServiceTypeModel.
''' </summary>
Public Class LKServiceTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ServiceType As Guid

    Public Property ServiceTypeDsc As String

    Public Property ServiceTypeTitle As String

    Public Property ServiceTypeSubTitle As String

    Public Property ServiceTypeCategory As Byte

    Public Property ServiceTypeFullDsc As String

    Public Property LedgerCode As Guid

    Public Property Department As Guid?

    Public Property TermsAndConditionsURL As String

    Public Property TermsAndConditions As String

    Public Property FromEmail As String

    Public Property ReplyEmail As String

    Public Property EnquiryTelNo As String

    Public Property OfferDiscountCodes As Boolean

    Public Property DaysOffersOpen As Byte

    Public Property OfferOpenPeriodText As String

    Public Property OfferNotificationFrequency As Byte

    Public Property DaysInvitesOpen As Byte

    Public Property InviteOpenPeriodText As String

    Public Property InviteNotificationFrequency As Byte

    Public Property Manager As Guid?

    Public Property AssistantManager As Guid?

    Public Property BookingType As Integer

    Public Property DelegateType1 As String

    Public Property DelegateType2 As String

    Public Property DelegateType3 As String

    Public Property DelegateType4 As String

    Public Property ShowInCatalog As Boolean

    Public Property NoteOfInterestArea As Guid?

    Public Property RequestAdditionalContactsIfAdult As Boolean

    Public Property MultiActivityDiscountType As String

    Public Property MultiActivityDiscountValue As Single

    Public Property MultiActivityAdultDiscount As Single

    Public Property MultiActivityDiscountMaxNo As Integer

    Public Property SendWithdrawalEmail As Boolean

    Public Property SendTransferEmail As Boolean

    Public Property SendNextLessonEmail As Boolean

    Public Property SendWithdrawalAndTransferToTeacherEmail As Boolean

    Public Property SendResourceAssignedEmail As Boolean

    Public Property ResourceServiceType As Guid?

    Public Property AssignmentInfo As String

    Public Property ApplicationText As String

    Public Property AcceptedText As String

    Public Property OfferAcceptanceInfo As String

    Public Property WithdrawalEmailText As String

    Public Property DirectPurchase As Boolean

    Public Property UseOfferProcess As Boolean

    Public Property ProgressSchedules As Boolean

    Public Property ProgressActivities As Boolean

    Public Property ProgressActivitiesAutomatically As Boolean

    Public Property ProgressActivitiesReminderPeriod As Integer

    Public Property ProgressActivitiesTimeLimit As Byte

    Public Property StartDateOption As Byte

    Public Property StartDateOverrun As Byte

    Public Property StartDateUnderrun As Byte

    Public Property InvoiceFrequency As String

    Public Property AutoSchedule As Boolean

    Public Property ProgressActivitiesDiscountsReApply As Boolean

    Public Property IncludeTimeInOfferEmails As Boolean

    Public Property AllowOrganisations As Boolean

    Public Property AllowIndividuals As Boolean

    Public Property TeacherActivityType As Guid?

    Public Property SendNewApplicationToTeacherEmail As Boolean

    Public Property SendScheduleChangeEmail As Boolean

    Public Property SendCancelEmail As Boolean

    Public Property SendNewApplicationEmail As Boolean

    Public Property WithdrawalRequestText As String

    Public Property SignTandCsText As String

    Public Property Requires2ndContact As Boolean

    Public Property RequiresDoctorDetails As Boolean

    Public Property AutoGenerateCredits As Boolean

    Public Property PupilAbsentSessionsEmailsTrigger As Byte

    Public Property PupilAbsentSessionsMax As Byte

    Public Property RequestDOBIfAdult As Boolean

    Public Property ProgressPlansStatus As String

    Public Property RequestChangeInfoText As String

    Public Property SendServiceRequestAndChangeEmail As Boolean

    Public Property AllowRequestWithdrawal As Boolean

    Public Property AllowRequestModification As Boolean

    Public Property SLABased As Boolean

    Public Property Area As Guid?

    Public Property InvoiceFrom As DateTime?

    Public Property ProgressActivitiesToNewActivityPlan As Boolean

    Public Property ProgressWhenNoSchool As Boolean

    Public Property OfferBursary As Boolean

    Public Property Require2ndContact As Boolean

    Public Property EmailTemplateApplicationSuccess As Guid?

    Public Property EmailTemplateWelcomeMessage As Guid?

    Public Property EmailTemplateWithdrawalProcessed As Guid?

    Public Property EmailTemplateApplicationAccepted As Guid?

    Public Property EmailTemplateApplicationForApprovalSucesss As Guid?

    Public Property EmailTemplateApplicationRejected As Guid?

    Public Property EmailTemplateWaitingList As Guid?

    Public Property EmailTemplateWaitingListInvitation As Guid?

    Public Property EmailTemplateStudyOffer As Guid?

    Public Property EmailTemplateStudyAccepted As Guid?

    Public Property DaysEvaluationOffersOpen As Byte

    Public Property DaysWaitingListInvitesOpen As Byte

    Public Property RequestMedicalNotes As Boolean

    Public Property RequestSpecialAccess As Boolean

    Public Property RequestPupilConsents As Boolean

    Public Property RequestShareInfo As Boolean

    Public Property RequestEthnicity As Boolean

    Public Property RequestFSM As Boolean

    Public Property RequestLAC As Boolean

    Public Property RequestSEN As Boolean

    Public Property RequestPupilSchool As Boolean

    Public Property RequestHasBeenInCare As Boolean

    Public Property RequestIsCarer As Boolean

    Public Property RequestInterest As Boolean

    Public Property RequestNationality As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ServiceType
        End Get
    End Property

End Class
