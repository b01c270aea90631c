' Holds one set of site-wide settings as a flat collection of properties marked with DataMember;
' its only behaviour is a constructor that fills in starting values. The constructor sets strings
' to empty text, flags to False, numbers to zero, and nullable dates and service-type keys to
' Nothing. A handful of coded properties start on a named member instead: EducationSector on
' Dance, SiblingDiscountType on None, InstallmentOption on TermlyOrMonthly, AssignWaitingListTo on
' FacultyManager, and several Integer options on the value 1. The nested constant classes and
' enums list the allowed codes for those String, Integer and Byte properties, which hold raw
' values rather than the enum types, so callers compare against the constants or convert with
' CType. No call order is needed: construct the object, then overwrite whatever a stored record
' supplies.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ConfigurationModel
  Inherits RecordCardBaseModel

  ''' <summary>
  ''' Gives the properties a starting value, so a new instance has no String left as Nothing and no
  ''' coded property outside its constant set. A property added later needs a line here too, or its
  ''' String will start as Nothing and its coded value as zero or empty text, which may match no
  ''' constant.
  ''' </summary>
  Public Sub New()
    ' Configuration is the only value that differs between two freshly built instances, because it
    ' gets a new Guid each time. Code that loads an existing record must overwrite it, or the
    ' object carries a key that matches nothing stored.
    Configuration = Guid.NewGuid
    BusinessName = ""
    AddressLine1 = ""
    AddressLine2 = ""
    Town = ""
    County = ""
    RegionOrState = ""
    CountryCode = ""
    PostCode = ""
    TelNo = ""
    EmailAddress = ""
    CultureCode = ""
    ' Language and ExemptVATCode are plain Guid, which cannot hold Nothing, so they start on
    ' Guid.Empty. The PupilConsentNServiceType keys are Guid? and start on Nothing.
    Language = Guid.Empty
    CompanyNo = ""
    VATNumber = ""
    ' "D" is EducationSectorEnum.Dance; the literal here must stay equal to that constant.
    EducationSector = "D"
    UseArea = False
    UseDepartment = False
    UseCreditReason = False
    UseFunding = False
    UseRemission = False
    UseSubsidy = False
    UseGroups = False
    UseFaculty = False
    UseEthnicGroups = False
    UsePupilSchools = False
    UseBursary = False
    UseLAC = False
    UseSEN = False
    UseHasBeenInCare = False
    UseIsCarer = False
    UseNationality = False
    UseCountry = False
    UseGiftAid = False
    UsePronouns = False
    FromEmail = ""
    ReplyEmail = ""
    UsersDefaultToBusinessEmail = False
    EnquiryTelNo = ""
    PupilDsc = ""
    ' Both StdEmailTemplateImage URL properties are declared Boolean, so they take True or False
    ' and not text.
    StdEmailTemplateImage1URL = False
    StdEmailTemplateImage2URL = False
    StdEmailTemplateHighlightColourHex = ""
    StdEmailTemplateHighlightForeColourHex = ""
    ' The three age limits are Byte, so each one holds 0 to 255.
    AdultAge = 0
    ChildResponsibilityAge = 0
    MinimumAgeForContactInfo = 0
    WriteOffLimit = 0
    CreditsRequireAuthorisation = False
    AutoGenerateRefunds = False
    UseGenre = False
    UsePupilExams = False
    UseTeacherContracts = False
    UseLocalAuthority = False
    UseVAT = False
    UseFSM = False
    UsePupilPremium = False
    ' "N" is SiblingDiscountTypeEnum.None, and it is paired with a SiblingDiscount of 0.
    SiblingDiscountType = "N"
    SiblingDiscount = 0
    ApplySiblingDiscountToFirstSibling = False
    ApplySiblingDiscountAcrossAll = False
    ApplySiblingDiscountAcrossGroupsAndTuition = False
    ApplySiblingDiscountAcrossGroups = False
    ApplySiblingDiscountAcrossTuition = False
    ApplySiblingDiscountsAcrossResources = False
    ' Value 1 is CalculationOrderEnum.IUSMRBD, shown as "Option 1". On the next line, value 1 is
    ' EducationSystemEnum.English.
    CalculationOrder = 1
    EducationSystem = 1
    UseMedicalNotes = False
    UseSpecialAccess = False
    UseShareInfo = False
    UseInterest = False
    ' Value 1 is EducationModeEnum.MixedMode.
    EducationMode = 1
    StartAcademicYearMonth = 0
    StartSchoolYearMonth = 0
    StartSchoolAge = 0
    EndSchoolAge = 0
    SchoolYear1Age = 0
    AllowTeachersToSeeFinances = False
    AllowTeachersToSeeContactInfo = False
    AllowTeachersToManagePupils = False
    AllowTeachersToAlterScheduleTimes = False
    AllowTeachersToAlterScheduleDurations = False
    AllowTeachersToCreateActivities = False
    SplitTuitionAndActivityPlans = False
    AllowTeachersToCancelApplications = False
    AllowTeachersToSendEmails = False
    AllowNotCurrentlyAtSchool = False
    AdditionalAdultContactDsc = ""
    FinalInstallmentDue = 0
    ' "B" is InstallmentOptionEnum.TermlyOrMonthly.
    InstallmentOption = "B"
    OfferPayInFullOnApplications = False
    ' Value 1 is ModulesEnum.Tuition alone. More modules are switched on by adding their bits:
    ' Tuition, Groups and Exams give 1 + 4 + 8 = 13.
    Modules = 1
    ManualDebtorAccountNo = False
    DLInvoiceNoPrefix = ""
    SwitchBackToHomeDelay = 0
    SwitchToNextYearMonthNo = 0
    GiftAidAgreeText = ""
    GiftAidDisagreeText = ""
    DDFirstMonth = 0
    DDDayOfMonth = 0
    TermlyAdvancePaymentDays = 0
    MonthlyAdvancePaymentDays = 0
    MaxNumberOfMonthlyInstallments = 0
    ' This is a nullable Date, so "no period end yet" stays distinct from any real date.
    CurrentPayclaimPeriodEnds = Nothing
    ' Value 0 is CalculateTeacherTravelEnum.None.
    CalculateTeacherTravel = 0
    PayClaimIncludeMonths = 0
    InvoiceFooter = ""
    PaymentInfo = ""
    SendPaymentScheduleChangedEmail = False
    SendPaymentScheduleStatusEmail = False
    SendFeesAppliedEmailToIndividuals = False
    SendFeesAppliedEmailToOrganisation = False
    LastDDSubmission = Nothing
    DebtorReminderPeriod = 0
    DebtorOrganisationReminderPeriod = 0
    BillSchoolsByFinancialYear = False
    FinancialYearStartMonth = 0
    PublishCalendarContactCategory = 0
    AllowTwoTierEvents = False
    AllowSchoolConnections = False
    ManagePayClaims = False
    DBSInfoText = ""
    ExemptVATCode = Guid.Empty
    StandardInvoiceHeading = ""
    IndividualInvoiceDueDays = 0
    OrganisationInvoiceDueDays = 0
    SchoolsConfirmDiary = False
    SchoolsConfirmEmailFrequency = 0
    SLAChangeText = ""
    InsistOnRegisterKeys = False
    ' "F" is AssignWaitingListToEnum.FacultyManager.
    AssignWaitingListTo = "F"
    FinanceReplyEmailIndividual = ""
    FinanceReplyEmailOrganisation = ""
    AnonymisePupilAfterActiveYears = 0
    AnonymiseDebtorAfterActiveYears = 0
    AnonymiseTeacherAfterActiveYears = 0
    TwitterFeed = ""
    PupilConsent1Label = ""
    PupilConsent2Label = ""
    PupilConsent3Label = ""
    PupilConsent4Label = ""
    PupilConsent5Label = ""
    PupilConsent6Label = ""
    PupilConsent1Question = ""
    PupilConsent2Question = ""
    PupilConsent3Question = ""
    PupilConsent4Question = ""
    PupilConsent5Question = ""
    PupilConsent6Question = ""
    ' Value 1 is CentreTuition in each of the six PupilConsentN category enums.
    PupilConsent1ServiceTypeCategoryGroup = 1
    PupilConsent2ServiceTypeCategoryGroup = 1
    PupilConsent3ServiceTypeCategoryGroup = 1
    PupilConsent4ServiceTypeCategoryGroup = 1
    PupilConsent5ServiceTypeCategoryGroup = 1
    PupilConsent6ServiceTypeCategoryGroup = 1
    ' The service-type keys are Guid?, so Nothing here means no service type is chosen.
    PupilConsent1ServiceType = Nothing
    PupilConsent2ServiceType = Nothing
    PupilConsent3ServiceType = Nothing
    PupilConsent4ServiceType = Nothing
    PupilConsent5ServiceType = Nothing
    PupilConsent6ServiceType = Nothing
    PupilConsent1IncludeAdult = False
    PupilConsent2IncludeAdult = False
    PupilConsent3IncludeAdult = False
    PupilConsent4IncludeAdult = False
    PupilConsent5IncludeAdult = False
    PupilConsent6IncludeAdult = False
    MarketingPreferenceText = ""
    RequestConsentToEmailGiven = False
    RequestConsentToSMSGiven = False
    RequestConsentToMailGiven = False
    RequestConsentToPhoneGiven = False
    RequestConsentToShareToPartners = False
    PupilConsent1 = False
    PupilConsent2 = False
    PupilConsent3 = False
    PupilConsent4 = False
    PupilConsent5 = False
    PupilConsent6 = False
    UseTeacherTravelAllowance = False
    UseTeacherBreakAllowance = False
    RequestBookerIsJnrPupil = False
    ShowIncomeOnPayClaim = False
    DDMandateFormLink = ""
    ApplySiblingDiscountAcrossTuitionInSchools = False
    ApplySiblingDiscountAcrossTuitionInCentres = False
    DeliveryQuestionText = ""
    OrganisationTerm1InvoiceDays = 0
    OrganisationTerm2InvoiceDays = 0
    OrganisationTerm3InvoiceDays = 0
    OrganisationTerm4InvoiceDays = 0
    OrganisationTerm5InvoiceDays = 0
    OrganisationTerm6InvoiceDays = 0
    NoOfTerms = 0
    AutoReAllocateOverPayments = False
    UseSchoolYear = False
    AllowTeachersToAddRemoveStock = False
    SendEmailOnInvRecalc = False
    SendScheduledPaymentEmail = False
    SendScheduledPaymentProcessedEmail = False
    ' Value 1 is AllocatePaymentsOptionEnum.SharedPaymentSchedules.
    AllocatePaymentsOption = 1
    OnBoardingRequired = False
    InsistOnTaskResults = False
    AutoGenerateDirectTuitionCreditAfterDays = 0
    AutoGenerateIndirectTuitionCreditAfterDays = 0
    AllowTeachersToSendSMS = False
    CombineInvoices = False
    WarnIfPupilAlreadyInActivity = False
    SLARequireSigning = False
    AutoApplyServiceRequests = False
    ProcessAbsenceNotifications = False
    HidePortalFinancials = False
    CombineSLAs = False
    TermlySLAs = False
    AllowCreditReallocation = False
    AllowTransactionDeletion = False
    AutoCollectPayments = False
    SignSLAText = ""
    AllowOrganisations = False
    AllowIndividuals = False
    ShowSLASignedOnSchedules = False
    FTPHost = ""
    ' FTPPort is a Long, so it starts on 0 rather than Nothing.
    FTPPort = 0
    FTPUsername = ""
    FTPPassword = ""
    DataShareFolder = ""
    DataPublishEmail = ""
    IncludeTeacherTitleOnPupilReports = False
    IndividualSignTandCsText = ""
    IndividualTermsAndConditionsURL = ""
    IndividualTermsAndConditions = ""
    OrganisationSignTandCsText = ""
    OrganisationTermsAndConditionsURL = ""
    OrganisationTermsAndConditions = ""
    AnonymiseContactsAfterActiveYears = 0
    UseGenericEmailForSLA = False
    SLASignRequestSubject = ""
    SLASignRequestReminderPeriod = 0
    HideAdminNamesOnMessages = False
    AllowTeachersAmendQualifications = False
    HideDBSCheckRef = False
    AllowAddPupilsToPendingActivity = False
  End Sub

#Region "enums"

  ''' <summary>
  ''' These codes are String constants in a class rather than an Enum, because a VB Enum cannot have
  ''' a String base type and EducationSector is a String. Each sector has its own letter, so a
  ''' stored code matches at most one constant.
  ''' </summary>
  Public Class EducationSectorEnum
    Public Const Dance As String = "D"
    Public Const Music As String = "M"
    Public Const PerformingArts As String = "P"
    Public Const Drama As String = "R"
  End Class

  ''' <summary>
  ''' These are the codes for SiblingDiscountType. The separate Single SiblingDiscount holds the
  ''' amount that goes with the code.
  ''' </summary>
  Public Class SiblingDiscountTypeEnum
    Public Const None As String = "N"
    Public Const PercentageDiscount As String = "P"
    Public Const ValueDiscount As String = "V"

  End Class

  ''' <summary>
  ''' These are the codes stored in InstallmentOption; "B" is the default the constructor sets.
  ''' </summary>
  Public Class InstallmentOptionEnum
    Public Const TermlyOrMonthly As String = "B"
    Public Const Monthly As String = "M"
    Public Const None As String = "N"
    Public Const Termly As String = "T"
  End Class

  ''' <summary>
  ''' These are the codes stored in AssignWaitingListTo; "F" is the default the constructor sets.
  ''' </summary>
  Public Class AssignWaitingListToEnum
    Public Const FacultyManager As String = "F"
    Public Const LineManager As String = "L"
    Public Const None As String = "N"
    Public Const VenueManager As String = "V"
  End Class

  ''' <summary>
  ''' This enum is stored as an Integer in AllocatePaymentsOption. The last two members reuse the
  ''' values 1 and 2, so they are aliases. Because of that, ToString or Enum.GetName on value 1 or 2
  ''' may return either name, and only the first two members carry a Description.
  ''' </summary>
  Public Enum AllocatePaymentsOptionEnum
    ''' <summary>
    ''' Each Description attribute is read through reflection on the enum field, so it is found only
    ''' when the name resolved for a value is the member that carries it.
    ''' </summary>
    <System.ComponentModel.Description("Combine Invoices onto single Payment Schedule")> SharedPaymentSchedules = 1
    <System.ComponentModel.Description("Payment Schedule Per Invoice")> IndividualPaymentSchedules = 2
    ' The configuration screen's spellings.
    CombineInvoicesOntoSinglePaymentSchedule = SharedPaymentSchedules
    PaymentScheduleperInvoice = IndividualPaymentSchedules
  End Enum

  ''' <summary>
  ''' These values fit the Byte property CalculateTeacherTravel. The enum's base type is Integer, so
  ''' moving between the two needs a cast.
  ''' </summary>
  Public Enum CalculateTeacherTravelEnum
    <System.ComponentModel.Description("None")> None = 0
    <System.ComponentModel.Description("Home to Home")> HomeToHome = 1
    <System.ComponentModel.Description("Travel Base to Travel Base")> TravelBaseToTravelBase = 2
  End Enum

  ''' <summary>
  ''' The member names stand as they are; only the Description text "Option 1" to "Option 3" gives a
  ''' readable label. CalculationOrder stores the matching number, 1 to 3.
  ''' </summary>
  Public Enum CalculationOrderEnum
    <System.ComponentModel.Description("Option 1")> IUSMRBD = 1
    <System.ComponentModel.Description("Option 2")> IURBSMD = 2
    <System.ComponentModel.Description("Option 3")> IRBSMUD = 3
  End Enum

  ''' <summary>
  ''' The values 1 to 3 are stored in the Integer EducationMode; the constructor's 1 is MixedMode.
  ''' </summary>
  Public Enum EducationModeEnum
    <System.ComponentModel.Description("Mixed Mode")> MixedMode = 1
    <System.ComponentModel.Description("Adult Mode")> AdultMode = 2
    <System.ComponentModel.Description("Child Mode")> ChildMode = 3
  End Enum

  ''' <summary>
  ''' The values 1 to 5 are stored in the Integer EducationSystem, and 5 is named NI in code.
  ''' </summary>
  Public Enum EducationSystemEnum
    <System.ComponentModel.Description("English")> English = 1
    <System.ComponentModel.Description("Scottish")> Scottish = 2
    <System.ComponentModel.Description("Eire")> Eire = 3
    <System.ComponentModel.Description("USA")> USA = 4
    <System.ComponentModel.Description("Northern Ireland")> NI = 5
  End Enum

  ''' <summary>
  ''' Every member is a distinct power of two from 1 to 4096, listed out of numeric order, so
  ''' members can be combined with Or and tested with And. For example, (Modules And
  ''' ModulesEnum.Exams) &lt;&gt; 0 checks for Exams. The enum has no Flags attribute, so ToString
  ''' on a combination such as Tuition Or Resources = 3 returns "3" rather than the member names.
  ''' </summary>
  Public Enum ModulesEnum
    <System.ComponentModel.Description("Tuition")> Tuition = 1
    <System.ComponentModel.Description("Consultations")> Consultations = 1024
    <System.ComponentModel.Description("Appraise")> Appraise = 128
    <System.ComponentModel.Description("Audition")> Audition = 16
    <System.ComponentModel.Description("Resources")> Resources = 2
    ''' <summary>
    ''' The Description text is what a display of this member shows, separately from the member name
    ''' RoomHire.
    ''' </summary>
    <System.ComponentModel.Description("Room Hiore")> RoomHire = 2048
    <System.ComponentModel.Description("Study")> Study = 256
    <System.ComponentModel.Description("Events")> Events = 32
    <System.ComponentModel.Description("Groups")> Groups = 4
    <System.ComponentModel.Description("TimeManager")> TimeManager = 4096
    <System.ComponentModel.Description("Vision")> Vision = 512
    <System.ComponentModel.Description("Rapport")> Rapport = 64
    <System.ComponentModel.Description("Exams")> Exams = 8
  End Enum

  ''' <summary>
  ''' This enum and the five that follow have the same names and values, powers of two from 1 to
  ''' 256. A number therefore maps to the same member in each of them. Adding or renumbering a
  ''' member in one only puts that one out of step with its PupilConsentN counterparts.
  ''' </summary>
  Public Enum PupilConsent1ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

  ''' <summary>
  ''' This is the same member set as PupilConsent1ServiceTypeCategoryGroupEnum, used for the second
  ''' consent slot.
  ''' </summary>
  Public Enum PupilConsent2ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

  ''' <summary>
  ''' This is the same member set again, used for the third consent slot.
  ''' </summary>
  Public Enum PupilConsent3ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

  ''' <summary>
  ''' This is the same member set again, used for the fourth consent slot.
  ''' </summary>
  Public Enum PupilConsent4ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

  ''' <summary>
  ''' This is the same member set again, used for the fifth consent slot.
  ''' </summary>
  Public Enum PupilConsent5ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

  ''' <summary>
  ''' This is the same member set again, used for the sixth and last consent slot.
  ''' </summary>
  Public Enum PupilConsent6ServiceTypeCategoryGroupEnum
    <System.ComponentModel.Description("Centre Tuition")> CentreTuition = 1
    <System.ComponentModel.Description("Exams")> Exams = 128
    <System.ComponentModel.Description("Resource Hire")> ResourceHire = 16
    <System.ComponentModel.Description("School Tuition")> SchoolTuition = 2
    <System.ComponentModel.Description("Studies")> Studies = 256
    <System.ComponentModel.Description("Auditions")> Auditions = 32
    <System.ComponentModel.Description("HomeTuition")> HomeTuition = 4
    <System.ComponentModel.Description("Events")> Events = 64
    <System.ComponentModel.Description("Group Membership")> GroupMembership = 8
  End Enum

#End Region


  ''' <summary>
  ''' This key is set by the constructor to a new Guid and replaced when a stored record is loaded.
  ''' </summary>
  <DataMember()> Public Property Configuration As Guid
  <DataMember()> Public Property BusinessName As String
  <DataMember()> Public Property AddressLine1 As String
  <DataMember()> Public Property AddressLine2 As String
  <DataMember()> Public Property Town As String
  <DataMember()> Public Property County As String
  <DataMember()> Public Property RegionOrState As String
  <DataMember()> Public Property CountryCode As String
  <DataMember()> Public Property PostCode As String
  <DataMember()> Public Property TelNo As String
  <DataMember()> Public Property EmailAddress As String
  <DataMember()> Public Property CultureCode As String
  ''' <summary>
  ''' Unlike the String CultureCode above it, Language is a Guid key.
  ''' </summary>
  <DataMember()> Public Property Language As Guid
  <DataMember()> Public Property CompanyNo As String
  <DataMember()> Public Property VATNumber As String
  ''' <summary>
  ''' This holds one EducationSectorEnum code. Because it is a String, any text is accepted; only
  ''' comparing it against the constants gives it meaning.
  ''' </summary>
  <DataMember()> Public Property EducationSector As String
  <DataMember()> Public Property UseArea As Boolean
  <DataMember()> Public Property UseDepartment As Boolean
  <DataMember()> Public Property UseCreditReason As Boolean
  <DataMember()> Public Property UseFunding As Boolean
  <DataMember()> Public Property UseRemission As Boolean
  <DataMember()> Public Property UseSubsidy As Boolean
  <DataMember()> Public Property UseGroups As Boolean
  <DataMember()> Public Property UseFaculty As Boolean
  <DataMember()> Public Property UseEthnicGroups As Boolean
  <DataMember()> Public Property UsePupilSchools As Boolean
  <DataMember()> Public Property UseBursary As Boolean
  <DataMember()> Public Property UseLAC As Boolean
  <DataMember()> Public Property UseSEN As Boolean
  <DataMember()> Public Property UseHasBeenInCare As Boolean
  <DataMember()> Public Property UseIsCarer As Boolean
  <DataMember()> Public Property UseNationality As Boolean
  <DataMember()> Public Property UseCountry As Boolean
  <DataMember()> Public Property UseGiftAid As Boolean
  <DataMember()> Public Property UsePronouns As Boolean
  <DataMember()> Public Property FromEmail As String
  <DataMember()> Public Property ReplyEmail As String
  <DataMember()> Public Property UsersDefaultToBusinessEmail As Boolean
  <DataMember()> Public Property EnquiryTelNo As String
  <DataMember()> Public Property PupilDsc As String
  <DataMember()> Public Property StdEmailTemplateImage1URL As Boolean
  <DataMember()> Public Property StdEmailTemplateImage2URL As Boolean
  <DataMember()> Public Property StdEmailTemplateHighlightColourHex As String
  <DataMember()> Public Property StdEmailTemplateHighlightForeColourHex As String
  ''' <summary>
  ''' AdultAge, ChildResponsibilityAge and MinimumAgeForContactInfo are Byte. Converting a value
  ''' outside 0 to 255 into any of them, for example with CByte(300), raises an OverflowException.
  ''' </summary>
  <DataMember()> Public Property AdultAge As Byte
  <DataMember()> Public Property ChildResponsibilityAge As Byte
  <DataMember()> Public Property MinimumAgeForContactInfo As Byte
  ''' <summary>
  ''' WriteOffLimit is a Decimal, so amounts such as 0.10 are held exactly, unlike the Single
  ''' SiblingDiscount below.
  ''' </summary>
  <DataMember()> Public Property WriteOffLimit As Decimal
  <DataMember()> Public Property CreditsRequireAuthorisation As Boolean
  <DataMember()> Public Property AutoGenerateRefunds As Boolean
  <DataMember()> Public Property UseGenre As Boolean
  <DataMember()> Public Property UsePupilExams As Boolean
  <DataMember()> Public Property UseTeacherContracts As Boolean
  <DataMember()> Public Property UseLocalAuthority As Boolean
  <DataMember()> Public Property UseVAT As Boolean
  <DataMember()> Public Property UseFSM As Boolean
  <DataMember()> Public Property UsePupilPremium As Boolean
  ''' <summary>
  ''' This holds a SiblingDiscountTypeEnum code; SiblingDiscount on the next line carries the number
  ''' that goes with it.
  ''' </summary>
  <DataMember()> Public Property SiblingDiscountType As String
  <DataMember()> Public Property SiblingDiscount As Single
  <DataMember()> Public Property ApplySiblingDiscountToFirstSibling As Boolean
  <DataMember()> Public Property ApplySiblingDiscountAcrossAll As Boolean
  <DataMember()> Public Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean
  <DataMember()> Public Property ApplySiblingDiscountAcrossGroups As Boolean
  <DataMember()> Public Property ApplySiblingDiscountAcrossTuition As Boolean
  <DataMember()> Public Property ApplySiblingDiscountsAcrossResources As Boolean
  ''' <summary>
  ''' CalculationOrder, EducationSystem and EducationMode hold enum values as Integer. Any integer
  ''' is accepted here, so a value outside an enum's range passes through unchecked until code casts
  ''' or compares it.
  ''' </summary>
  <DataMember()> Public Property CalculationOrder As Integer
  <DataMember()> Public Property EducationSystem As Integer
  <DataMember()> Public Property UseMedicalNotes As Boolean
  <DataMember()> Public Property UseSpecialAccess As Boolean
  <DataMember()> Public Property UseShareInfo As Boolean
  <DataMember()> Public Property UseInterest As Boolean
  <DataMember()> Public Property EducationMode As Integer
  ''' <summary>
  ''' StartAcademicYearMonth is an Integer, while StartSchoolYearMonth and the school ages that
  ''' follow are Byte, limited to 0 to 255.
  ''' </summary>
  <DataMember()> Public Property StartAcademicYearMonth As Integer
  <DataMember()> Public Property StartSchoolYearMonth As Byte
  <DataMember()> Public Property StartSchoolAge As Byte
  <DataMember()> Public Property EndSchoolAge As Byte
  <DataMember()> Public Property SchoolYear1Age As Byte
  <DataMember()> Public Property AllowTeachersToSeeFinances As Boolean
  <DataMember()> Public Property AllowTeachersToSeeContactInfo As Boolean
  <DataMember()> Public Property AllowTeachersToManagePupils As Boolean
  <DataMember()> Public Property AllowTeachersToAlterScheduleTimes As Boolean
  <DataMember()> Public Property AllowTeachersToAlterScheduleDurations As Boolean
  <DataMember()> Public Property AllowTeachersToCreateActivities As Boolean
  ''' <summary>Activity plans that are not tuition are listed apart from the tuition plans.</summary>
  <DataMember()> Public Property SplitTuitionAndActivityPlans As Boolean
  <DataMember()> Public Property AllowTeachersToCancelApplications As Boolean
  <DataMember()> Public Property AllowTeachersToSendEmails As Boolean
  <DataMember()> Public Property AllowNotCurrentlyAtSchool As Boolean
  <DataMember()> Public Property AdditionalAdultContactDsc As String
  <DataMember()> Public Property FinalInstallmentDue As Integer
  ''' <summary>
  ''' This holds an InstallmentOptionEnum code.
  ''' </summary>
  <DataMember()> Public Property InstallmentOption As String
  <DataMember()> Public Property OfferPayInFullOnApplications As Boolean
  ''' <summary>
  ''' This is a bit set of ModulesEnum values; the constructor starts it at 1, Tuition only.
  ''' </summary>
  <DataMember()> Public Property Modules As Integer
  <DataMember()> Public Property ManualDebtorAccountNo As Boolean
  <DataMember()> Public Property DLInvoiceNoPrefix As String
  <DataMember()> Public Property SwitchBackToHomeDelay As Integer
  <DataMember()> Public Property SwitchToNextYearMonthNo As Integer
  <DataMember()> Public Property GiftAidAgreeText As String
  <DataMember()> Public Property GiftAidDisagreeText As String
  ''' <summary>
  ''' DDFirstMonth, DDDayOfMonth, the advance-payment days and MaxNumberOfMonthlyInstallments are
  ''' Byte, so each holds 0 to 255.
  ''' </summary>
  <DataMember()> Public Property DDFirstMonth As Byte
  <DataMember()> Public Property DDDayOfMonth As Byte
  <DataMember()> Public Property TermlyAdvancePaymentDays As Byte
  <DataMember()> Public Property MonthlyAdvancePaymentDays As Byte
  <DataMember()> Public Property MaxNumberOfMonthlyInstallments As Byte
  ''' <summary>
  ''' Date? here and DateTime? on LastDDSubmission are the same type, because Date is the VB name
  ''' for System.DateTime.
  ''' </summary>
  <DataMember()> Public Property CurrentPayclaimPeriodEnds As Date?
  ''' <summary>
  ''' This Byte holds a CalculateTeacherTravelEnum value, 0 to 2. It needs a cast to or from the
  ''' enum, whose base type is Integer.
  ''' </summary>
  <DataMember()> Public Property CalculateTeacherTravel As Byte
  <DataMember()> Public Property PayClaimIncludeMonths As Byte
  <DataMember()> Public Property InvoiceFooter As String
  <DataMember()> Public Property PaymentInfo As String
  <DataMember()> Public Property SendPaymentScheduleChangedEmail As Boolean
  <DataMember()> Public Property SendPaymentScheduleStatusEmail As Boolean
  <DataMember()> Public Property SendFeesAppliedEmailToIndividuals As Boolean
  <DataMember()> Public Property SendFeesAppliedEmailToOrganisation As Boolean
  <DataMember()> Public Property LastDDSubmission As DateTime?
  <DataMember()> Public Property DebtorReminderPeriod As Integer
  <DataMember()> Public Property DebtorOrganisationReminderPeriod As Integer
  <DataMember()> Public Property BillSchoolsByFinancialYear As Boolean
  <DataMember()> Public Property FinancialYearStartMonth As Integer
  <DataMember()> Public Property PublishCalendarContactCategory As Integer
  <DataMember()> Public Property AllowTwoTierEvents As Boolean
  <DataMember()> Public Property AllowSchoolConnections As Boolean
  <DataMember()> Public Property ManagePayClaims As Boolean
  <DataMember()> Public Property DBSInfoText As String
  ''' <summary>
  ''' This is a Guid key rather than a code string, so it starts on Guid.Empty.
  ''' </summary>
  <DataMember()> Public Property ExemptVATCode As Guid
  <DataMember()> Public Property StandardInvoiceHeading As String
  <DataMember()> Public Property IndividualInvoiceDueDays As Integer
  <DataMember()> Public Property OrganisationInvoiceDueDays As Integer
  <DataMember()> Public Property SchoolsConfirmDiary As Boolean
  <DataMember()> Public Property SchoolsConfirmEmailFrequency As Integer
  <DataMember()> Public Property SLAChangeText As String
  <DataMember()> Public Property InsistOnRegisterKeys As Boolean
  ''' <summary>
  ''' This holds an AssignWaitingListToEnum code.
  ''' </summary>
  <DataMember()> Public Property AssignWaitingListTo As String
  <DataMember()> Public Property FinanceReplyEmailIndividual As String
  <DataMember()> Public Property FinanceReplyEmailOrganisation As String
  ''' <summary>
  ''' The anonymise year counts, here and AnonymiseContactsAfterActiveYears further down, are Byte
  ''' and start at 0.
  ''' </summary>
  <DataMember()> Public Property AnonymisePupilAfterActiveYears As Byte
  <DataMember()> Public Property AnonymiseDebtorAfterActiveYears As Byte
  <DataMember()> Public Property AnonymiseTeacherAfterActiveYears As Byte
  <DataMember()> Public Property TwitterFeed As String
  <DataMember()> Public Property PupilConsent1Label As String
  <DataMember()> Public Property PupilConsent2Label As String
  <DataMember()> Public Property PupilConsent3Label As String
  <DataMember()> Public Property PupilConsent4Label As String
  <DataMember()> Public Property PupilConsent5Label As String
  <DataMember()> Public Property PupilConsent6Label As String
  <DataMember()> Public Property PupilConsent1Question As String
  <DataMember()> Public Property PupilConsent2Question As String
  <DataMember()> Public Property PupilConsent3Question As String
  <DataMember()> Public Property PupilConsent4Question As String
  <DataMember()> Public Property PupilConsent5Question As String
  <DataMember()> Public Property PupilConsent6Question As String
  ''' <summary>
  ''' Each consent slot's group holds a PupilConsentNServiceTypeCategoryGroupEnum value as an
  ''' Integer, starting at 1. Because the values are powers of two, a combination such as
  ''' SchoolTuition Or HomeTuition = 6 is a valid Integer yet matches no single member.
  ''' </summary>
  <DataMember()> Public Property PupilConsent1ServiceTypeCategoryGroup As Integer
  <DataMember()> Public Property PupilConsent2ServiceTypeCategoryGroup As Integer
  <DataMember()> Public Property PupilConsent3ServiceTypeCategoryGroup As Integer
  <DataMember()> Public Property PupilConsent4ServiceTypeCategoryGroup As Integer
  <DataMember()> Public Property PupilConsent5ServiceTypeCategoryGroup As Integer
  <DataMember()> Public Property PupilConsent6ServiceTypeCategoryGroup As Integer
  ''' <summary>
  ''' The six service-type keys are Guid?, so an unset slot is Nothing rather than a Guid value.
  ''' </summary>
  <DataMember()> Public Property PupilConsent1ServiceType As Guid?
  <DataMember()> Public Property PupilConsent2ServiceType As Guid?
  <DataMember()> Public Property PupilConsent3ServiceType As Guid?
  <DataMember()> Public Property PupilConsent4ServiceType As Guid?
  <DataMember()> Public Property PupilConsent5ServiceType As Guid?
  <DataMember()> Public Property PupilConsent6ServiceType As Guid?
  <DataMember()> Public Property PupilConsent1IncludeAdult As Boolean
  <DataMember()> Public Property PupilConsent2IncludeAdult As Boolean
  <DataMember()> Public Property PupilConsent3IncludeAdult As Boolean
  <DataMember()> Public Property PupilConsent4IncludeAdult As Boolean
  <DataMember()> Public Property PupilConsent5IncludeAdult As Boolean
  <DataMember()> Public Property PupilConsent6IncludeAdult As Boolean
  <DataMember()> Public Property MarketingPreferenceText As String
  <DataMember()> Public Property RequestConsentToEmailGiven As Boolean
  <DataMember()> Public Property RequestConsentToSMSGiven As Boolean
  <DataMember()> Public Property RequestConsentToMailGiven As Boolean
  <DataMember()> Public Property RequestConsentToPhoneGiven As Boolean
  <DataMember()> Public Property RequestConsentToShareToPartners As Boolean
  ''' <summary>
  ''' The six PupilConsentN flags share slot numbers with the Label, Question, category group,
  ''' ServiceType and IncludeAdult properties above, so the slot number ties each group of six
  ''' together.
  ''' </summary>
  <DataMember()> Public Property PupilConsent1 As Boolean
  <DataMember()> Public Property PupilConsent2 As Boolean
  <DataMember()> Public Property PupilConsent3 As Boolean
  <DataMember()> Public Property PupilConsent4 As Boolean
  <DataMember()> Public Property PupilConsent5 As Boolean
  <DataMember()> Public Property PupilConsent6 As Boolean
  <DataMember()> Public Property UseTeacherTravelAllowance As Boolean
  <DataMember()> Public Property UseTeacherBreakAllowance As Boolean
  <DataMember()> Public Property RequestBookerIsJnrPupil As Boolean
  <DataMember()> Public Property ShowIncomeOnPayClaim As Boolean
  <DataMember()> Public Property DDMandateFormLink As String
  <DataMember()> Public Property ApplySiblingDiscountAcrossTuitionInSchools As Boolean
  <DataMember()> Public Property ApplySiblingDiscountAcrossTuitionInCentres As Boolean
  <DataMember()> Public Property DeliveryQuestionText As String
  ''' <summary>
  ''' There are six per-term invoice day slots; NoOfTerms is a separate Integer that starts at 0.
  ''' </summary>
  <DataMember()> Public Property OrganisationTerm1InvoiceDays As Integer
  <DataMember()> Public Property OrganisationTerm2InvoiceDays As Integer
  <DataMember()> Public Property OrganisationTerm3InvoiceDays As Integer
  <DataMember()> Public Property OrganisationTerm4InvoiceDays As Integer
  <DataMember()> Public Property OrganisationTerm5InvoiceDays As Integer
  <DataMember()> Public Property OrganisationTerm6InvoiceDays As Integer
  <DataMember()> Public Property NoOfTerms As Integer
  <DataMember()> Public Property AutoReAllocateOverPayments As Boolean
  <DataMember()> Public Property UseSchoolYear As Boolean
  <DataMember()> Public Property AllowTeachersToAddRemoveStock As Boolean
  <DataMember()> Public Property SendEmailOnInvRecalc As Boolean
  <DataMember()> Public Property SendScheduledPaymentEmail As Boolean
  <DataMember()> Public Property SendScheduledPaymentProcessedEmail As Boolean
  ''' <summary>
  ''' This holds an AllocatePaymentsOptionEnum value as an Integer: 1 is shared schedules, 2 is one
  ''' schedule per invoice.
  ''' </summary>
  <DataMember()> Public Property AllocatePaymentsOption As Integer
  <DataMember()> Public Property OnBoardingRequired As Boolean
  <DataMember()> Public Property InsistOnTaskResults As Boolean
  <DataMember()> Public Property AutoGenerateDirectTuitionCreditAfterDays As Integer
  <DataMember()> Public Property AutoGenerateIndirectTuitionCreditAfterDays As Integer
  <DataMember()> Public Property AllowTeachersToSendSMS As Boolean
  <DataMember()> Public Property CombineInvoices As Boolean
  <DataMember()> Public Property WarnIfPupilAlreadyInActivity As Boolean
  <DataMember()> Public Property SLARequireSigning As Boolean
  <DataMember()> Public Property AutoApplyServiceRequests As Boolean
  <DataMember()> Public Property ProcessAbsenceNotifications As Boolean
  <DataMember()> Public Property HidePortalFinancials As Boolean
  <DataMember()> Public Property CombineSLAs As Boolean
  <DataMember()> Public Property TermlySLAs As Boolean
  <DataMember()> Public Property AllowCreditReallocation As Boolean
  <DataMember()> Public Property AllowTransactionDeletion As Boolean
  <DataMember()> Public Property AutoCollectPayments As Boolean
  <DataMember()> Public Property SignSLAText As String
  <DataMember()> Public Property AllowOrganisations As Boolean
  <DataMember()> Public Property AllowIndividuals As Boolean
  <DataMember()> Public Property ShowSLASignedOnSchedules As Boolean
  <DataMember()> Public Property FTPHost As String
  ''' <summary>
  ''' FTPPort is a Long rather than an Integer, with 0 as its starting value.
  ''' </summary>
  <DataMember()> Public Property FTPPort As Long
  <DataMember()> Public Property FTPUsername As String
  <DataMember()> Public Property FTPPassword As String
  <DataMember()> Public Property DataShareFolder As String
  <DataMember()> Public Property DataPublishEmail As String
  <DataMember()> Public Property IncludeTeacherTitleOnPupilReports As Boolean
  <DataMember()> Public Property IndividualSignTandCsText As String
  <DataMember()> Public Property IndividualTermsAndConditionsURL As String
  <DataMember()> Public Property IndividualTermsAndConditions As String
  <DataMember()> Public Property OrganisationSignTandCsText As String
  <DataMember()> Public Property OrganisationTermsAndConditionsURL As String
  <DataMember()> Public Property OrganisationTermsAndConditions As String
  <DataMember()> Public Property AnonymiseContactsAfterActiveYears As Byte
  <DataMember()> Public Property UseGenericEmailForSLA As Boolean
  <DataMember()> Public Property SLASignRequestSubject As String
  <DataMember()> Public Property SLASignRequestReminderPeriod As Integer
  <DataMember()> Public Property HideAdminNamesOnMessages As Boolean
  <DataMember()> Public Property AllowTeachersAmendQualifications As Boolean
  <DataMember()> Public Property HideDBSCheckRef As Boolean
  ''' <summary>
  ''' This is the last property. Each property here has a matching starting value in the
  ''' constructor, and new ones keep that pairing.
  ''' </summary>
  <DataMember()> Public Property AllowAddPupilsToPendingActivity As Boolean

End Class
