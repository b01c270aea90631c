' Holds one service type row as a serializable model: a Guid key, display text, contact and email
' settings, offer and invite windows, discount figures and many Boolean switches for the booking
' and progression workflow. The row is exposed through ILKRowBaseModel, whose ID is the
' ServiceType Guid and whose Archive flag is a plain stored value. Three read-only properties,
' ContactCategory, AllowForCentre and AllowForSchool, are computed on each read from the
' ServiceTypeCategory byte, so changing that one byte changes all three at once. They are marked
' JsonIgnore, so System.Text.Json output carries only the stored category and any reader must
' derive the rest again.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKServiceTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' Primary key of the row; ID returns this same value, so changing it changes the identity seen
    ''' through ILKRowBaseModel.
    ''' </summary>
    <DataMember()> Public Property ServiceType As Guid
    <DataMember()> Public Property ServiceTypeDsc As String
    <DataMember()> Public Property ServiceTypeTitle As String
    <DataMember()> Public Property ServiceTypeSubTitle As String
    ''' <summary>
    ''' Stored as a Byte but read as a ServiceTypeModel.ServiceTypeCategoryEnum value by the three
    ''' computed properties below; it must hold the number of an enum member for them to give a
    ''' specific answer.
    ''' </summary>
    <DataMember()> Public Property ServiceTypeCategory As Byte
    <DataMember()> Public Property ServiceTypeFullDsc As String
    <DataMember()> Public Property LedgerCode As Guid
    ''' <summary>
    ''' Nullable Guid references here and below, such as Manager, AssistantManager and Area, may be
    ''' Nothing, so code reading them must check HasValue before using Value.
    ''' </summary>
    <DataMember()> Public Property Department As Guid?
    <DataMember()> Public Property TermsAndConditionsURL As String
    <DataMember()> Public Property TermsAndConditions As String
    <DataMember()> Public Property FromEmail As String
    <DataMember()> Public Property ReplyEmail As String
    <DataMember()> Public Property EnquiryTelNo As String
    <DataMember()> Public Property OfferDiscountCodes As Boolean
    ''' <summary>
    ''' Day counts and frequencies typed as Byte hold only 0 to 255; a checked conversion of a
    ''' larger Integer into one of them throws an OverflowException.
    ''' </summary>
    <DataMember()> Public Property DaysOffersOpen As Byte
    <DataMember()> Public Property OfferOpenPeriodText As String
    <DataMember()> Public Property OfferNotificationFrequency As Byte
    <DataMember()> Public Property DaysInvitesOpen As Byte
    <DataMember()> Public Property InviteOpenPeriodText As String
    <DataMember()> Public Property InviteNotificationFrequency As Byte
    <DataMember()> Public Property Manager As Guid?
    <DataMember()> Public Property AssistantManager As Guid?
    <DataMember()> Public Property BookingType As Integer
    <DataMember()> Public Property DelegateType1 As String
    <DataMember()> Public Property DelegateType2 As String
    <DataMember()> Public Property DelegateType3 As String
    <DataMember()> Public Property DelegateType4 As String
    <DataMember()> Public Property ShowInCatalog As Boolean
    <DataMember()> Public Property NoteOfInterestArea As Guid?
    <DataMember()> Public Property RequestAdditionalContactsIfAdult As Boolean
    <DataMember()> Public Property MultiActivityDiscountType As String
    ''' <summary>
    ''' Discount figures are Single, so they carry floating-point rounding;
    ''' MultiActivityDiscountType is a free string kept beside them and is not checked against them
    ''' in this class.
    ''' </summary>
    <DataMember()> Public Property MultiActivityDiscountValue As Single
    <DataMember()> Public Property MultiActivityAdultDiscount As Single
    <DataMember()> Public Property MultiActivityDiscountMaxNo As Integer
    <DataMember()> Public Property SendWithdrawalEmail As Boolean
    <DataMember()> Public Property SendTransferEmail As Boolean
    <DataMember()> Public Property SendNextLessonEmail As Boolean
    <DataMember()> Public Property SendWithdrawalAndTransferToTeacherEmail As Boolean
    <DataMember()> Public Property SendResourceAssignedEmail As Boolean
    <DataMember()> Public Property ResourceServiceType As Guid?
    <DataMember()> Public Property AssignmentInfo As String
    <DataMember()> Public Property ApplicationText As String
    <DataMember()> Public Property AcceptedText As String
    <DataMember()> Public Property OfferAcceptanceInfo As String
    <DataMember()> Public Property WithdrawalEmailText As String
    <DataMember()> Public Property DirectPurchase As Boolean
    <DataMember()> Public Property UseOfferProcess As Boolean
    <DataMember()> Public Property ProgressSchedules As Boolean
    <DataMember()> Public Property ProgressActivities As Boolean
    <DataMember()> Public Property ProgressActivitiesAutomatically As Boolean
    <DataMember()> Public Property ProgressActivitiesReminderPeriod As Integer
    <DataMember()> Public Property ProgressActivitiesTimeLimit As Byte
    <DataMember()> Public Property StartDateOption As Byte
    <DataMember()> Public Property StartDateOverrun As Byte
    <DataMember()> Public Property StartDateUnderrun As Byte
    <DataMember()> Public Property InvoiceFrequency As String
    <DataMember()> Public Property AutoSchedule As Boolean
    <DataMember()> Public Property ProgressActivitiesDiscountsReApply As Boolean
    <DataMember()> Public Property IncludeTimeInOfferEmails As Boolean
    <DataMember()> Public Property AllowOrganisations As Boolean
    <DataMember()> Public Property AllowIndividuals As Boolean
    <DataMember()> Public Property TeacherActivityType As Guid?
    <DataMember()> Public Property SendNewApplicationToTeacherEmail As Boolean
    <DataMember()> Public Property SendScheduleChangeEmail As Boolean
    <DataMember()> Public Property SendCancelEmail As Boolean
    <DataMember()> Public Property SendNewApplicationEmail As Boolean
    <DataMember()> Public Property WithdrawalRequestText As String
    <DataMember()> Public Property SignTandCsText As String
    <DataMember()> Public Property Requires2ndContact As Boolean
    <DataMember()> Public Property RequiresDoctorDetails As Boolean
    <DataMember()> Public Property AutoGenerateCredits As Boolean
    <DataMember()> Public Property PupilAbsentSessionsEmailsTrigger As Byte
    <DataMember()> Public Property PupilAbsentSessionsMax As Byte
    <DataMember()> Public Property RequestDOBIfAdult As Boolean
    <DataMember()> Public Property ProgressPlansStatus As String
    <DataMember()> Public Property RequestChangeInfoText As String
    <DataMember()> Public Property SendServiceRequestAndChangeEmail As Boolean
    <DataMember()> Public Property AllowRequestWithdrawal As Boolean
    <DataMember()> Public Property AllowRequestModification As Boolean
    <DataMember()> Public Property SLABased As Boolean
    <DataMember()> Public Property Area As Guid?
    <DataMember()> Public Property InvoiceFrom As DateTime?
    <DataMember()> Public Property ProgressActivitiesToNewActivityPlan As Boolean
    <DataMember()> Public Property ProgressWhenNoSchool As Boolean
    ''' <summary>
    ''' Stored flag required by ILKRowBaseModel; unlike the members above it carries no DataMember
    ''' attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID has no field of its own and reads ServiceType, so the two values can never
            ' differ.
            Return Me.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' What the service type is offered as: a resource for the resource hire categories, else an
    ''' activity. Derived from ServiceTypeCategory, like AllowForCentre and AllowForSchool (the direct
    ''' tuition given at centres and at schools); no columns of the row.
    ''' </summary>
    <System.Text.Json.Serialization.JsonIgnore()>
    Public ReadOnly Property ContactCategory As ContactCategories
        Get
            ' CType from Byte to the enum does not check that the number is a defined member, so
            ' any byte value reaches this Select.
            Select Case CType(ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
                Case ServiceTypeModel.ServiceTypeCategoryEnum.PupilResourceHire, ServiceTypeModel.ServiceTypeCategoryEnum.OrganisationResourceHire
                    Return ContactCategories.Resource
                ' Every other category counts as Activity, including numbers that match no enum
                ' member; for example a category equal to CentreDirectTuition gives Activity here
                ' and True from AllowForCentre.
                Case Else
                    Return ContactCategories.Activity
            End Select
        End Get
    End Property

    ''' <summary>
    ''' JsonIgnore keeps this derived value out of System.Text.Json output, since it follows
    ''' entirely from ServiceTypeCategory.
    ''' </summary>
    <System.Text.Json.Serialization.JsonIgnore()>
    Public ReadOnly Property AllowForCentre As Boolean
        Get
            ' Compares the stored byte with the enum member's number, so this is True only when
            ' the category equals CentreDirectTuition.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.CentreDirectTuition
        End Get
    End Property

    <System.Text.Json.Serialization.JsonIgnore()>
    Public ReadOnly Property AllowForSchool As Boolean
        Get
            ' Same numeric test as AllowForCentre, made against SchoolDirectTuition; neither flag
            ' depends on ContactCategory.
            Return ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolDirectTuition
        End Get
    End Property
End Class
