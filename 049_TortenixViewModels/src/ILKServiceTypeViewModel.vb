' Declares a service type view-model holding a settable LKServiceTypeModel and a broad read-only
' set of per-service settings: contact details, terms, application options, email template
' references, offer timing, managers and which details to request. Only the model can be assigned,
' so all settings change together when a new model is set.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKServiceTypeViewModel
    Inherits ILKBaseViewModel

    Property LKServiceTypeModel As LKServiceTypeModel
    ReadOnly Property ServiceTypeDsc As String
    ReadOnly Property ServiceTypeCategory As Byte
    ReadOnly Property Department As Guid?
    ''' <summary>
    ''' The terms appear both as a URL and as inline text.
    ''' </summary>
    ReadOnly Property TermsAndConditionsURL As String
    ReadOnly Property TermsAndConditions As String
    ReadOnly Property FromEmail As String
    ReadOnly Property ReplyEmail As String
    ReadOnly Property EnquiryTelNo As String
    ReadOnly Property OfferDiscountCodes As Boolean
    ReadOnly Property OfferBursary As Boolean
    ReadOnly Property Require2ndContact As Boolean
    ''' <summary>
    ''' Each email template reference is Guid? and may be Nothing.
    ''' </summary>
    ReadOnly Property EmailTemplateApplicationSuccess As Guid?
    ReadOnly Property EmailTemplateWelcomeMessage As Guid?
    ReadOnly Property EmailTemplateWithdrawalProcessed As Guid?
    ReadOnly Property EmailTemplateApplicationAccepted As Guid?
    ReadOnly Property EmailTemplateApplicationForApprovalSucesss As Guid?
    ReadOnly Property EmailTemplateApplicationRejected As Guid?
    ReadOnly Property EmailTemplateWaitingList As Guid?
    ReadOnly Property EmailTemplateWaitingListInvitation As Guid?
    ReadOnly Property EmailTemplateStudyOffer As Guid?
    ReadOnly Property EmailTemplateStudyAccepted As Guid?
    ''' <summary>
    ''' Both day counts are Byte, so each ranges from 0 to 255.
    ''' </summary>
    ReadOnly Property DaysEvaluationOffersOpen As Byte
    ReadOnly Property DaysWaitingListInvitesOpen As Byte
    ReadOnly Property InviteOpenPeriodText As String
    ''' <summary>
    ''' Manager and AssistantManager are Guid? and can be Nothing.
    ''' </summary>
    ReadOnly Property Manager As Guid?
    ReadOnly Property AssistantManager As Guid?
    ReadOnly Property BookingType As Integer
    ''' <summary>
    ''' The Request flags are independent Booleans, one for each kind of detail.
    ''' </summary>
    ReadOnly Property RequestMedicalNotes As Boolean
    ReadOnly Property RequestSpecialAccess As Boolean
    ReadOnly Property RequestPupilConsents As Boolean
    ReadOnly Property RequestShareInfo As Boolean
    ReadOnly Property RequestEthnicity As Boolean
    ReadOnly Property RequestFSM As Boolean
    ReadOnly Property RequestLAC As Boolean
    ReadOnly Property RequestSEN As Boolean
    ReadOnly Property RequestPupilSchool As Boolean
    ReadOnly Property RequestHasBeenInCare As Boolean
    ReadOnly Property RequestIsCarer As Boolean
    ReadOnly Property RequestInterest As Boolean
    ReadOnly Property RequestNationality As Boolean
    ''' <summary>
    ''' There are four fixed DelegateType text slots, numbered 1 to 4.
    ''' </summary>
    ReadOnly Property DelegateType1 As String
    ReadOnly Property DelegateType2 As String
    ReadOnly Property DelegateType3 As String
    ReadOnly Property DelegateType4 As String
End Interface
