Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKServiceTypeModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncServiceTypeModel
    Inherits BaseModel

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property ServiceTypeDsc As String

    <DataMember()>
    Public Property ServiceTypeCategory As Byte

    <DataMember()>
    Public Property Department As Guid?

    <DataMember()>
    Public Property TermsAndConditionsURL As String

    <DataMember()>
    Public Property TermsAndConditions As String

    <DataMember()>
    Public Property FromEmail As String

    <DataMember()>
    Public Property ReplyEmail As String

    <DataMember()>
    Public Property EnquiryTelNo As String

    <DataMember()>
    Public Property OfferDiscountCodes As Boolean

    <DataMember()>
    Public Property OfferBursary As Boolean

    <DataMember()>
    Public Property Require2ndContact As Boolean

    <DataMember()>
    Public Property EmailTemplateApplicationSuccess As Guid?

    <DataMember()>
    Public Property EmailTemplateWelcomeMessage As Guid?

    <DataMember()>
    Public Property EmailTemplateWithdrawalProcessed As Guid?

    <DataMember()>
    Public Property EmailTemplateApplicationAccepted As Guid?

    <DataMember()>
    Public Property EmailTemplateApplicationForApprovalSucesss As Guid?

    <DataMember()>
    Public Property EmailTemplateApplicationRejected As Guid?

    <DataMember()>
    Public Property EmailTemplateWaitingList As Guid?

    <DataMember()>
    Public Property EmailTemplateWaitingListInvitation As Guid?

    <DataMember()>
    Public Property EmailTemplateStudyOffer As Guid?

    <DataMember()>
    Public Property EmailTemplateStudyAccepted As Guid?

    <DataMember()>
    Public Property DaysEvaluationOffersOpen As Byte

    <DataMember()>
    Public Property DaysWaitingListInvitesOpen As Byte

    <DataMember()>
    Public Property InviteOpenPeriodText As String

    <DataMember()>
    Public Property Manager As Guid?

    <DataMember()>
    Public Property AssistantManager As Guid?

    <DataMember()>
    Public Property BookingType As Integer

    <DataMember()>
    Public Property RequestMedicalNotes As Boolean

    <DataMember()>
    Public Property RequestSpecialAccess As Boolean

    <DataMember()>
    Public Property RequestPupilConsents As Boolean

    <DataMember()>
    Public Property RequestShareInfo As Boolean

    <DataMember()>
    Public Property RequestEthnicity As Boolean

    <DataMember()>
    Public Property RequestFSM As Boolean

    <DataMember()>
    Public Property RequestLAC As Boolean

    <DataMember()>
    Public Property RequestSEN As Boolean

    <DataMember()>
    Public Property RequestPupilSchool As Boolean

    <DataMember()>
    Public Property RequestHasBeenInCare As Boolean

    <DataMember()>
    Public Property RequestIsCarer As Boolean

    <DataMember()>
    Public Property RequestInterest As Boolean

    <DataMember()>
    Public Property RequestNationality As Boolean

    <DataMember()>
    Public Property DelegateType1 As String

    <DataMember()>
    Public Property DelegateType2 As String

    <DataMember()>
    Public Property DelegateType3 As String

    <DataMember()>
    Public Property DelegateType4 As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
