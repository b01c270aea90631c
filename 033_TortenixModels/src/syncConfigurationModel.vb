' Holds one organisation-wide settings record as plain auto-implemented properties. It covers
' identity, business contact and address details, database version numbers, feature switches,
' email template links and finance limits. Every property carries DataMember so it can take part
' in serialization. The class has no logic or validation of its own beyond what BaseModel
' supplies, so callers may set properties in any order after construction.
Imports System
Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Public Class syncConfigurationModel
    Inherits BaseModel


    ''' <summary>
    ''' This empty public parameterless constructor lets code that creates the object first and
    ''' fills its properties afterwards do so, and it stays available even if other constructors are
    ''' added.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This Guid defaults to Guid.Empty until it is assigned, so a fresh instance does not identify
    ''' any record.
    ''' </summary>
    <DataMember()>
    Public Property Configuration As Guid

    <DataMember()>
    Public Property BusinessName As String

    <DataMember()>
    Public Property AddressLine1 As String

    <DataMember()>
    Public Property AddressLine2 As String

    <DataMember()>
    Public Property Town As String

    <DataMember()>
    Public Property County As String

    <DataMember()>
    Public Property RegionOrState As String

    <DataMember()>
    Public Property CountryCode As String

    <DataMember()>
    Public Property PostCode As String

    <DataMember()>
    Public Property TelNo As String

    <DataMember()>
    Public Property EmailAddress As String

    <DataMember()>
    Public Property CultureCode As String

    <DataMember()>
    Public Property Language As Guid

    ''' <summary>
    ''' The version is kept as two separate integers, so major 3 with minor 10 keeps both parts
    ''' exactly rather than being folded into a single number.
    ''' </summary>
    <DataMember()>
    Public Property DatabaseMajor As Integer

    <DataMember()>
    Public Property DatabaseMinor As Integer

    <DataMember()>
    Public Property CompanyNo As String

    <DataMember()>
    Public Property VATNumber As String

    <DataMember()>
    Public Property LogoutPeriod As Integer

    ''' <summary>
    ''' A Byte holds 0 to 255, and nothing here limits it to a 1 to 12 month range, so any check
    ''' must happen where the value is set.
    ''' </summary>
    <DataMember()>
    Public Property StartAcademicYearMonth As Byte

    <DataMember()>
    Public Property StartSchoolYearMonth As Byte

    ''' <summary>
    ''' Like every Boolean switch in this class, it is False unless explicitly set.
    ''' </summary>
    <DataMember()>
    Public Property UseArea As Boolean

    <DataMember()>
    Public Property UseDepartment As Boolean

    <DataMember()>
    Public Property UseGroups As Boolean

    <DataMember()>
    Public Property UseFaculty As Boolean

    <DataMember()>
    Public Property UseEthnicGroups As Boolean

    <DataMember()>
    Public Property UsePupilSchools As Boolean

    <DataMember()>
    Public Property UseBursary As Boolean

    <DataMember()>
    Public Property UseFSM As Boolean

    <DataMember()>
    Public Property UseLAC As Boolean

    <DataMember()>
    Public Property UseSEN As Boolean

    <DataMember()>
    Public Property UseHasBeenInCare As Boolean

    <DataMember()>
    Public Property UseIsCarer As Boolean

    <DataMember()>
    Public Property UseNationality As Boolean

    <DataMember()>
    Public Property FromEmail As String

    <DataMember()>
    Public Property ReplyEmail As String

    <DataMember()>
    Public Property EnquiryTelNo As String

    <DataMember()>
    Public Property PupilDsc As String

    ''' <summary>
    ''' Nullable Guid lets Nothing mean that no template is linked, which is kept distinct from
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()>
    Public Property EmailTemplateCardExpired As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateFailedPayment As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateInvoicePaymentProcessed As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateNewAccount As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplatePaymentAndScheduleSuccess As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplatePaymentSuccess As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateScheduledPayment As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateScheduledPaymentProcessed As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateScheduledPaymentAmended As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateRefundSuccess As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateNewOrganisationDebtor As Nullable(Of Guid)

    <DataMember()>
    Public Property EmailTemplateFailedPaymentScheduleCancelled As Nullable(Of Guid)

    ''' <summary>
    ''' AdultAge may be left unset as Nothing, whereas ChildResponsibilityAge below is a plain Byte
    ''' that reads 0 when never assigned.
    ''' </summary>
    <DataMember()>
    Public Property AdultAge As Nullable(Of Byte)

    <DataMember()>
    Public Property ChildResponsibilityAge As Byte

    ''' <summary>
    ''' Decimal stores base-10 amounts such as 0.10 exactly, avoiding the rounding that Double would
    ''' introduce in money comparisons.
    ''' </summary>
    <DataMember()>
    Public Property WriteOffLimit As Decimal

    <DataMember()>
    Public Property CreditsRequireAuthorisation As Boolean

    <DataMember()>
    Public Property AutoGenerateRefunds As Boolean

    <DataMember()>
    Public Property LogoExists As Boolean

    <DataMember()>
    Public Property UseGenre As Boolean

    <DataMember()>
    Public Property UseActivityGroup As Boolean

    <DataMember()>
    Public Property UseActivity As Boolean

    <DataMember()>
    Public Property UsePupilExams As Boolean

    <DataMember()>
    Public Property UseSubjects As Boolean

    <DataMember()>
    Public Property UseTeacherContracts As Boolean

    <DataMember()>
    Public Property UseLocalAuthority As Boolean

    ''' <summary>
    ''' This is a plain Boolean flag, and it stays False on a new instance until it is set.
    ''' </summary>
    <DataMember()>
    Public Property AutoInviteZendevio As Boolean
End Class
