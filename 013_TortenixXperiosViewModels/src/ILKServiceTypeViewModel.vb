' Declares the read contract for a service type view model: a settable LKServiceTypeModel plus
' read-only values for descriptions, contact emails, offer and invite periods, email-sending
' switches, progression options and multi-activity discount settings. Implementers must also
' provide the members of ILKBaseViewModel. Only LKServiceTypeModel has a setter here; every other
' member is ReadOnly, so code that holds this interface can read those values but not write them.
Imports Tortenix.Xperios.Models
Public Interface ILKServiceTypeViewModel
    Inherits ILKBaseViewModel


    ''' <summary>
    ''' The one member with a setter in this interface. Code that holds only ILKServiceTypeViewModel
    ''' cannot write any of the properties that follow.
    ''' </summary>
    Property LKServiceTypeModel As LKServiceTypeModel

    ReadOnly Property ServiceTypeDsc As String
    ReadOnly Property ServiceTypeTitle As String
    ReadOnly Property ServiceTypeSubTitle As String
    ''' <summary>
    ''' Byte, so the category is a number from 0 to 255. Code that widens it to Integer elsewhere
    ''' must keep it in that range when narrowing back.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory As Byte
    ReadOnly Property ServiceTypeFullDsc As String
    ''' <summary>
    ''' Non-nullable, unlike Department just below, so callers need no HasValue check before using
    ''' it.
    ''' </summary>
    ReadOnly Property LedgerCode As Guid
    ''' <summary>
    ''' Guid? may be Nothing. Reading Value without first checking HasValue throws
    ''' InvalidOperationException when it is Nothing. The same applies to every other Guid? in this
    ''' interface.
    ''' </summary>
    ReadOnly Property Department As Guid?
    ReadOnly Property TermsAndConditionsURL As String
    ReadOnly Property TermsAndConditions As String
    ReadOnly Property FromEmail As String
    ReadOnly Property ReplyEmail As String
    ReadOnly Property EnquiryTelNo As String
    ReadOnly Property OfferDiscountCodes As Boolean
    ''' <summary>
    ''' Byte caps the day count at 255. DaysInvitesOpen below has the same limit.
    ''' </summary>
    ReadOnly Property DaysOffersOpen As Byte
    ReadOnly Property OfferOpenPeriodText As String
    ReadOnly Property OfferNotificationFrequency As Byte
    ReadOnly Property DaysInvitesOpen As Byte
    ReadOnly Property InviteOpenPeriodText As String
    ReadOnly Property InviteNotificationFrequency As Byte
    ReadOnly Property Manager As Guid?
    ReadOnly Property AssistantManager As Guid?
    ReadOnly Property BookingType As Integer
    ReadOnly Property DelegateType1 As String
    ReadOnly Property DelegateType2 As String
    ReadOnly Property DelegateType3 As String
    ReadOnly Property DelegateType4 As String
    ReadOnly Property ShowInCatalog As Boolean
    ReadOnly Property NoteOfInterestArea As Guid?
    ReadOnly Property RequestAdditionalContactsIfAdult As Boolean
    ReadOnly Property MultiActivityDiscountType As String
    ''' <summary>
    ''' Single is binary floating point, so a value such as 0.1 is held only approximately. Avoid
    ''' exact equality tests on this and on MultiActivityAdultDiscount.
    ''' </summary>
    ReadOnly Property MultiActivityDiscountValue As Single
    ReadOnly Property MultiActivityAdultDiscount As Single
    ''' <summary>
    ''' Integer, unlike the Byte counts above, so it is not limited to 255.
    ''' </summary>
    ReadOnly Property MultiActivityDiscountMaxNo As Integer
    ReadOnly Property SendWithdrawalEmail As Boolean
    ReadOnly Property SendTransferEmail As Boolean
    ReadOnly Property SendNextLessonEmail As Boolean
    ReadOnly Property SendWithdrawalAndTransferToTeacherEmail As Boolean
    ReadOnly Property SendResourceAssignedEmail As Boolean
    ReadOnly Property ResourceServiceType As Guid?
    ReadOnly Property AssignmentInfo As String
    ReadOnly Property ApplicationText As String
    ReadOnly Property AcceptedText As String
    ReadOnly Property OfferAcceptanceInfo As String
    ReadOnly Property WithdrawalEmailText As String
    ReadOnly Property DirectPurchase As Boolean
    ReadOnly Property UseOfferProcess As Boolean
    ReadOnly Property ProgressSchedules As Boolean
    ReadOnly Property ProgressActivities As Boolean
    ReadOnly Property ProgressActivitiesAutomatically As Boolean
    ''' <summary>
    ''' An Integer period. ProgressActivitiesTimeLimit just below is a Byte, so it is limited to 0
    ''' through 255.
    ''' </summary>
    ReadOnly Property ProgressActivitiesReminderPeriod As Integer
    ReadOnly Property ProgressActivitiesTimeLimit As Byte
    ReadOnly Property StartDateOption As Byte
    ReadOnly Property StartDateOverrun As Byte
    ReadOnly Property StartDateUnderrun As Byte
    ReadOnly Property InvoiceFrequency As String
    ReadOnly Property AutoSchedule As Boolean
    ReadOnly Property ProgressActivitiesDiscountsReApply As Boolean
    ReadOnly Property IncludeTimeInOfferEmails As Boolean
    ReadOnly Property AllowOrganisations As Boolean
    ReadOnly Property AllowIndividuals As Boolean
    ReadOnly Property TeacherActivityType As Guid?
    ReadOnly Property SendNewApplicationToTeacherEmail As Boolean
    ReadOnly Property SendScheduleChangeEmail As Boolean
    ReadOnly Property SendCancelEmail As Boolean
    ReadOnly Property SendNewApplicationEmail As Boolean
    ReadOnly Property WithdrawalRequestText As String
    ReadOnly Property SignTandCsText As String
    ReadOnly Property Requires2ndContact As Boolean
    ReadOnly Property RequiresDoctorDetails As Boolean
    ReadOnly Property AutoGenerateCredits As Boolean
    ReadOnly Property PupilAbsentSessionsEmailsTrigger As Byte
    ReadOnly Property PupilAbsentSessionsMax As Byte
    ReadOnly Property RequestDOBIfAdult As Boolean
    ReadOnly Property ProgressPlansStatus As String
    ReadOnly Property RequestChangeInfoText As String
    ReadOnly Property SendServiceRequestAndChangeEmail As Boolean
    ReadOnly Property AllowRequestWithdrawal As Boolean
    ReadOnly Property AllowRequestModification As Boolean
    ReadOnly Property SLABased As Boolean
    ReadOnly Property Area As Guid?
    ''' <summary>
    ''' Nullable Date. When it is Nothing, Visual Basic comparisons against it yield Nothing rather
    ''' than True or False, so check HasValue before comparing.
    ''' </summary>
    ReadOnly Property InvoiceFrom As Date?
    ReadOnly Property ProgressActivitiesToNewActivityPlan As Boolean
    ReadOnly Property ProgressWhenNoSchool As Boolean
    ''' <summary>
    ''' Whether the service type may be picked for a new plan at all, for a teacher's plans, and
    ''' for plans on a calendar of any other owner.
    ''' </summary>
    ReadOnly Property IsSelectableServiceType As Boolean
    ''' <summary>
    ''' Two separate Boolean flags that sit alongside IsSelectableServiceType. Each is read on its
    ''' own; this interface offers no combined value.
    ''' </summary>
    ReadOnly Property IsTeacherServiceType As Boolean
    ReadOnly Property IsCalendarServiceType As Boolean
End Interface
