' Holds one configuration record's business contact details, feature switches, email template
' references and financial settings. It is exposed through ILKRowBaseModel, whose ID and Archive
' members it maps onto its own properties.
Imports Tortenix.Core

Public Class LKConfigurationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Constructors "

    ''' <summary>
    ''' The constructor sets nothing, so every property starts at its type default: Guid.Empty,
    ''' Nothing, 0 or False.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Serves as the row key, because ID returns this value, so assigning it also changes ID.
    ''' </summary>
    Public Property Configuration As Guid
    Public Property BusinessName As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property RegionOrState As String
    Public Property CountryCode As String
    Public Property PostCode As String
    Public Property TelNo As String
    Public Property EmailAddress As String
    Public Property CultureCode As String
    Public Property Language As Guid
    Public Property DatabaseMajor As Integer
    Public Property DatabaseMinor As Integer
    Public Property CompanyNo As String
    Public Property VATNumber As String
    Public Property LogoutPeriod As Integer
    ''' <summary>
    ''' Stored as Byte, so any value from 0 to 255 is accepted; nothing in this class restricts it
    ''' to a month number.
    ''' </summary>
    Public Property StartAcademicYearMonth As Byte
    Public Property StartSchoolYearMonth As Byte
    Public Property UseArea As Boolean
    Public Property UseDepartment As Boolean
    Public Property UseGroups As Boolean
    Public Property UseFaculty As Boolean
    Public Property UseEthnicGroups As Boolean
    Public Property UsePupilSchools As Boolean
    Public Property UseBursary As Boolean
    Public Property UseFSM As Boolean
    Public Property UseLAC As Boolean
    Public Property UseSEN As Boolean
    Public Property UseHasBeenInCare As Boolean
    Public Property UseIsCarer As Boolean
    Public Property UseNationality As Boolean
    Public Property FromEmail As String
    Public Property ReplyEmail As String
    Public Property EnquiryTelNo As String
    Public Property PupilDsc As String
    ''' <summary>
    ''' These template references are nullable, so unlike Configuration and Language each can hold
    ''' Nothing as well as a Guid.
    ''' </summary>
    Public Property EmailTemplateCardExpired As Guid?
    Public Property EmailTemplateFailedPayment As Guid?
    Public Property EmailTemplateInvoicePaymentProcessed As Guid?
    Public Property EmailTemplateNewAccount As Guid?
    Public Property EmailTemplatePaymentAndScheduleSuccess As Guid?
    Public Property EmailTemplatePaymentSuccess As Guid?
    Public Property EmailTemplateScheduledPayment As Guid?
    Public Property EmailTemplateScheduledPaymentProcessed As Guid?
    Public Property EmailTemplateScheduledPaymentAmended As Guid?
    Public Property EmailTemplateRefundSuccess As Guid?
    Public Property EmailTemplateNewOrganisationDebtor As Guid?
    Public Property EmailTemplateFailedPaymentScheduleCancelled As Guid?
    ''' <summary>
    ''' Nullable, unlike ChildResponsibilityAge on the next line, so callers must handle Nothing
    ''' before using it as a number.
    ''' </summary>
    Public Property AdultAge As Byte?
    Public Property ChildResponsibilityAge As Byte
    Public Property WriteOffLimit As Decimal
    Public Property CreditsRequireAuthorisation As Boolean
    Public Property AutoGenerateRefunds As Boolean
    Public Property LogoExists As Boolean
    Public Property UseGenre As Boolean
    Public Property UseActivityGroup As Boolean
    Public Property UseActivity As Boolean
    Public Property UsePupilExams As Boolean
    Public Property UseSubjects As Boolean
    Public Property UseTeacherContracts As Boolean
    Public Property UseLocalAuthority As Boolean
    Public Property AutoInviteZendevio As Boolean
    ''' <summary>
    ''' Backs the interface's Archive member directly, so reads and writes through ILKRowBaseModel
    ''' use this same value.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Implementations "

    ''' <summary>
    ''' Read-only and computed on each call, with no separate storage, so ID and Configuration
    ''' always match.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Configuration
        End Get
    End Property

#End Region

End Class
