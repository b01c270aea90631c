' Holds organisation-wide settings as a serializable model: business contact details, database
' version numbers, feature switches, email template references and payment-related limits. It
' inherits from RecordCardBaseModel and adds only properties with initial values, and every
' property is marked DataMember. String properties start as empty strings rather than Nothing, and
' flags start False.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ConfigurationModel
	Inherits RecordCardBaseModel

	''' <summary>
	''' Each member has an explicit integer value, so a stored or transmitted number keeps mapping
	''' to the same provider only while these values stay unchanged.
	''' </summary>
	Public Enum PaymentProviderEnum
		None = 0
		ZendevioPay = 1
		WorldPay = 2
		SagePay = 3
		Stripe = 4
		WorldPayGateway = 5
	End Enum

	''' <summary>
	''' The initializer gives every new instance a fresh random identifier, so code that loads an
	''' existing configuration must overwrite it with the stored value.
	''' </summary>
	<DataMember> Property Configuration As Guid = System.Guid.NewGuid
	<DataMember> Property BusinessName As String = ""
	<DataMember> Property AddressLine1 As String = ""
	<DataMember> Property AddressLine2 As String = ""
	<DataMember> Property Town As String = ""
	<DataMember> Property County As String = ""
	<DataMember> Property RegionOrState As String = ""
	<DataMember> Property CountryCode As String = ""
	<DataMember> Property PostCode As String = ""
	<DataMember> Property TelNo As String = ""
	<DataMember> Property EmailAddress As String = ""
	<DataMember> Property CultureCode As String = ""
	''' <summary>
	''' Guid.Empty is the default here, used instead of a nullable Guid, so a language counts as
	''' unset only by comparing against Guid.Empty.
	''' </summary>
	<DataMember> Property Language As Guid = Guid.Empty
	<DataMember> Property DatabaseMajor As Integer = 0
	<DataMember> Property DatabaseMinor As Integer = 0
	<DataMember> Property CompanyNo As String = ""
	<DataMember> Property VATNumber As String = ""
	<DataMember> Property LogoutPeriod As Integer = 0
	''' <summary>
	''' Both months are Bytes that start at 0, which is not a calendar month (1 to 12), so a zero
	''' here has not been set.
	''' </summary>
	<DataMember> Property StartAcademicYearMonth As Byte = 0
	<DataMember> Property StartSchoolYearMonth As Byte = 0

	''' <summary>
	''' These switches all default to False, so each optional area stays off until it is explicitly
	''' enabled.
	''' </summary>
	<DataMember> Property UseArea As Boolean = False
	<DataMember> Property UseDepartment As Boolean = False
	<DataMember> Property UseGroups As Boolean = False
	<DataMember> Property UseFaculty As Boolean = False
	<DataMember> Property UseEthnicGroups As Boolean = False
	<DataMember> Property UsePupilSchools As Boolean = False
	<DataMember> Property UseBursary As Boolean = False
	<DataMember> Property UseFSM As Boolean = False
	<DataMember> Property UseLAC As Boolean = False
	<DataMember> Property UseSEN As Boolean = False
	<DataMember> Property UseHasBeenInCare As Boolean = False
	<DataMember> Property UseIsCarer As Boolean = False
	<DataMember> Property UseNationality As Boolean = False

	<DataMember> Property FromEmail As String = ""
	<DataMember> Property ReplyEmail As String = ""
	<DataMember> Property EnquiryTelNo As String = ""
	<DataMember> Property PupilDsc As String = ""

	''' <summary>
	''' Each template reference is a nullable Guid, so Nothing means no template is assigned for
	''' that event rather than pointing at an empty identifier.
	''' </summary>
	<DataMember> Property EmailTemplateCardExpired As Guid? = Nothing
	<DataMember> Property EmailTemplateFailedPayment As Guid? = Nothing
	<DataMember> Property EmailTemplateInvoicePaymentProcessed As Guid? = Nothing
	<DataMember> Property EmailTemplateNewAccount As Guid? = Nothing
	<DataMember> Property EmailTemplatePaymentAndScheduleSuccess As Guid? = Nothing
	<DataMember> Property EmailTemplatePaymentSuccess As Guid? = Nothing
	<DataMember> Property EmailTemplateScheduledPayment As Guid? = Nothing
	<DataMember> Property EmailTemplateScheduledPaymentProcessed As Guid? = Nothing
	<DataMember> Property EmailTemplateScheduledPaymentAmended As Guid? = Nothing
	<DataMember> Property EmailTemplateRefundSuccess As Guid? = Nothing
	<DataMember> Property EmailTemplateNewOrganisationDebtor As Guid? = Nothing
	<DataMember> Property EmailTemplateFailedPaymentScheduleCancelled As Guid? = Nothing

	''' <summary>
	''' AdultAge is nullable and can be left unset, while ChildResponsibilityAge always holds a
	''' number and falls back to 0.
	''' </summary>
	<DataMember> Property AdultAge As Byte? = Nothing
	<DataMember> Property ChildResponsibilityAge As Byte = 0
	''' <summary>
	''' The limit is a Decimal that starts at 0.
	''' </summary>
	<DataMember> Property WriteOffLimit As Decimal = 0
	<DataMember> Property CreditsRequireAuthorisation As Boolean = False
	<DataMember> Property AutoGenerateRefunds As Boolean = False

	<DataMember> Property LogoExists As Boolean = False
	<DataMember> Property UseGenre As Boolean = False
	<DataMember> Property UseActivityGroup As Boolean = False
	<DataMember> Property UseActivity As Boolean = False
	<DataMember> Property UsePupilExams As Boolean = False
	<DataMember> Property UseSubjects As Boolean = False
	<DataMember> Property UseTeacherContracts As Boolean = False
	<DataMember> Property UseLocalAuthority As Boolean = False
	<DataMember> Property AutoInviteZendevio As Boolean = False

End Class
