' Declares a view model for the business configuration. It covers name, address and contact
' details, culture and language, a database version pair, and many Use feature flags. It also
' covers email addresses and template links, age thresholds and finance options, all read-only
' beside the settable model.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKConfigurationViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKConfigurationModel As LKConfigurationModel

  ReadOnly Property BusinessName As String
  ReadOnly Property AddressLine1 As String
  ReadOnly Property AddressLine2 As String
  ReadOnly Property Town As String
  ReadOnly Property County As String
  ReadOnly Property RegionOrState As String
  ReadOnly Property CountryCode As String
  ReadOnly Property PostCode As String
  ReadOnly Property TelNo As String
  ReadOnly Property EmailAddress As String
  ReadOnly Property CultureCode As String
  ReadOnly Property Language As Guid
  ''' <summary>
  ''' DatabaseMajor and DatabaseMinor are separate Integers, so compare them as numbers, major
  ''' first. For example, 2.10 is later than 2.9 because minor 10 is greater than 9; joining them
  ''' into a string would compare them wrongly.
  ''' </summary>
  ReadOnly Property DatabaseMajor As Integer
  ReadOnly Property DatabaseMinor As Integer
  ReadOnly Property CompanyNo As String
  ReadOnly Property VATNumber As String
  ''' <summary>
  ''' LogoutPeriod is an Integer whose unit these declarations do not state.
  ''' </summary>
  ReadOnly Property LogoutPeriod As Integer

  ''' <summary>
  ''' These months are Bytes, so the type allows 0 to 255. Nothing here limits them to 1 to 12, so
  ''' 13 is as representable as 9.
  ''' </summary>
  ReadOnly Property StartAcademicYearMonth As Byte
  ReadOnly Property StartSchoolYearMonth As Byte
  ReadOnly Property UseArea As Boolean
  ReadOnly Property UseDepartment As Boolean
  ReadOnly Property UseGroups As Boolean
  ReadOnly Property UseFaculty As Boolean
  ReadOnly Property UseEthnicGroups As Boolean
  ReadOnly Property UsePupilSchools As Boolean
  ReadOnly Property UseBursary As Boolean
  ReadOnly Property UseFSM As Boolean
  ReadOnly Property UseLAC As Boolean
  ReadOnly Property UseSEN As Boolean
  ReadOnly Property UseHasBeenInCare As Boolean
  ReadOnly Property UseIsCarer As Boolean
  ReadOnly Property UseNationality As Boolean
  ReadOnly Property FromEmail As String
  ReadOnly Property ReplyEmail As String
  ReadOnly Property EnquiryTelNo As String
  ReadOnly Property PupilDsc As String
  ''' <summary>
  ''' Each email template link is nullable. When one has no value, no template is set for that case,
  ''' so code using it must check HasValue first.
  ''' </summary>
  ReadOnly Property EmailTemplateCardExpired As Guid?
  ReadOnly Property EmailTemplateFailedPayment As Guid?
  ReadOnly Property EmailTemplateInvoicePaymentProcessed As Guid?
  ReadOnly Property EmailTemplateNewAccount As Guid?
  ReadOnly Property EmailTemplatePaymentAndScheduleSuccess As Guid?
  ReadOnly Property EmailTemplatePaymentSuccess As Guid?
  ReadOnly Property EmailTemplateScheduledPayment As Guid?
  ReadOnly Property EmailTemplateScheduledPaymentProcessed As Guid?

  ReadOnly Property EmailTemplateScheduledPaymentAmended As Guid?
  ReadOnly Property EmailTemplateRefundSuccess As Guid?
  ReadOnly Property EmailTemplateNewOrganisationDebtor As Guid?
  ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled As Guid?
  ''' <summary>
  ''' AdultAge and ChildResponsibilityAge are Bytes, each from 0 to 255.
  ''' </summary>
  ReadOnly Property AdultAge As Byte
  ReadOnly Property ChildResponsibilityAge As Byte
  ''' <summary>
  ''' WriteOffLimit is Decimal, matching the other money values, so comparisons against amounts need
  ''' no floating-point conversion.
  ''' </summary>
  ReadOnly Property WriteOffLimit As Decimal
  ReadOnly Property CreditsRequireAuthorisation As Boolean
  ReadOnly Property AutoGenerateRefunds As Boolean
  ReadOnly Property LogoExists As Boolean

  ReadOnly Property UseGenre As Boolean
  ReadOnly Property UseActivityGroup As Boolean
  ReadOnly Property UseActivity As Boolean
  ReadOnly Property UsePupilExams As Boolean
  ReadOnly Property UseSubjects As Boolean
  ReadOnly Property UseTeacherContracts As Boolean
  ReadOnly Property UseLocalAuthority As Boolean
  ReadOnly Property AutoInviteZendevio As Boolean

#End Region
End Interface
