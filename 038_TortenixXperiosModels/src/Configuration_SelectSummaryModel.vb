Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Serializable summary of the organisation's settings. No DataMember sets a Name, so each
''' member is read and written under its property name. Renaming a property therefore changes
''' that name, and data already stored or sent under the old name no longer fills it.
''' DataContractSerializer writes the base type's members first and then these in alphabetical
''' order, not source order, so UseCountry goes out where its name sorts.
''' </summary>
Public Class Configuration_SelectSummaryModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Allow Credit Reallocation Property
    ''' </summary>
    <DataMember>
    Public Property AllowCreditReallocation As Boolean

    ''' <summary>
    ''' Allow Not Currently At School Property
    ''' </summary>
    <DataMember>
    Public Property AllowNotCurrentlyAtSchool As Boolean

    ''' <summary>
    ''' Allow Transaction Deletion Property
    ''' </summary>
    <DataMember>
    Public Property AllowTransactionDeletion As Boolean

    ''' <summary>
    ''' Apply Sibling Discount Across All Property
    ''' </summary>
    <DataMember>
    Public Property ApplySiblingDiscountAcrossAll As Boolean

    ''' <summary>
    ''' Apply Sibling Discount Across Groups And Tuition Property
    ''' </summary>
    <DataMember>
    Public Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean

    ''' <summary>
    ''' Apply Sibling Discount Across Tuition Property
    ''' </summary>
    <DataMember>
    Public Property ApplySiblingDiscountAcrossTuition As Boolean

    ''' <summary>
    ''' Apply Sibling Discount to Tuition for First Sibling Property
    ''' </summary>
    <DataMember>
    Public Property ApplySiblingDiscountToFirstSibling As Boolean

    ''' <summary>
    ''' Auto Generate Refunds Property
    ''' </summary>
    <DataMember>
    Public Property AutoGenerateRefunds As Boolean

    ''' <summary>
    ''' Bill Schools By Financial Year Property
    ''' </summary>
    <DataMember>
    Public Property BillSchoolsByFinancialYear As Boolean

    ''' <summary>
    ''' Business Name Property
    ''' </summary>
    <DataMember>
    Public Property BusinessName As String

    ''' <summary>
    ''' Calculate Teacher Travel Property
    ''' </summary>
    <DataMember>
    Public Property CalculateTeacherTravel As Byte

    ''' <summary>
    ''' Calculation Order Property
    ''' </summary>
    <DataMember>
    Public Property CalculationOrder As Integer

    ''' <summary>
    ''' Country Code Property
    ''' </summary>
    <DataMember>
    Public Property CountryCode As String

    ''' <summary>
    ''' Credits Require Authorisation Property
    ''' </summary>
    <DataMember>
    Public Property CreditsRequireAuthorisation As Boolean

    ''' <summary>
    ''' Culture Code Property
    ''' </summary>
    <DataMember>
    Public Property CultureCode As String

    ''' <summary>
    ''' DD Day of Month Property
    ''' </summary>
    <DataMember>
    Public Property DDDayOfMonth As Byte

    ''' <summary>
    ''' DD First Month Property
    ''' </summary>
    <DataMember>
    Public Property DDFirstMonth As Byte

    ''' <summary>
    ''' Education System Property
    ''' </summary>
    <DataMember>
    Public Property EducationSystem As Integer

    ''' <summary>
    ''' Email Address Property
    ''' </summary>
    <DataMember>
    Public Property EmailAddress As String

    ''' <summary>
    ''' Enquiry Tel No Property
    ''' </summary>
    <DataMember>
    Public Property EnquiryTelNo As String

    ''' <summary>
    ''' Exempt VAT Code Property
    ''' </summary>
    <DataMember>
    Public Property ExemptVATCode As Guid

    ''' <summary>
    ''' Final Installment Due Property
    ''' </summary>
    <DataMember>
    Public Property FinalInstallmentDue As Integer

    ''' <summary>
    ''' Finance Reply Email (Individual) Property
    ''' </summary>
    <DataMember>
    Public Property FinanceReplyEmailIndividual As String

    ''' <summary>
    ''' Finance Reply Email (Organisation) Property
    ''' </summary>
    <DataMember>
    Public Property FinanceReplyEmailOrganisation As String

    ''' <summary>
    ''' Financial Year Start Month Property
    ''' </summary>
    <DataMember>
    Public Property FinancialYearStartMonth As Integer

    ''' <summary>
    ''' FTP Host Property
    ''' </summary>
    <DataMember>
    Public Property FTPHost As String

    ''' <summary>
    ''' FTP Password Property
    ''' </summary>
    <DataMember>
    Public Property FTPPassword As String

    ''' <summary>
    ''' FTP Port Property
    ''' </summary>
    <DataMember>
    Public Property FTPPort As Long

    ''' <summary>
    ''' FTP Username Property
    ''' </summary>
    <DataMember>
    Public Property FTPUsername As String

    ''' <summary>
    ''' From Email Property
    ''' </summary>
    <DataMember>
    Public Property FromEmail As String

    ''' <summary>
    ''' Installment Option Property
    ''' </summary>
    <DataMember>
    Public Property InstallmentOption As String

    ''' <summary>
    ''' Language Property
    ''' </summary>
    <DataMember>
    Public Property Language As Guid

    ''' <summary>
    ''' Modules Property
    ''' </summary>
    <DataMember>
    Public Property Modules As Integer

    ''' <summary>
    ''' No Of Terms Property
    ''' </summary>
    <DataMember>
    Public Property NoOfTerms As Integer

    ''' <summary>
    ''' The number of the term today falls in: the year from StartAcademicYearMonth split evenly into
    ''' NoOfTerms (with three terms from September, September to December is term 1, May to August
    ''' term 3). The termly payment plan starts from it.
    ''' </summary>
    Public ReadOnly Property CurrentAcademicYearTerm As Byte
        Get
            Dim MonthsIntoYear = (Date.Today.Month - StartAcademicYearMonth + 12) Mod 12
            Return CByte(MonthsIntoYear * NoOfTerms \ 12 + 1)
        End Get
    End Property

    ''' <summary>
    ''' Process Absence Notifications Property
    ''' </summary>
    <DataMember>
    Public Property ProcessAbsenceNotifications As Boolean

    ''' <summary>
    ''' Publish Calendar Contact Category Property
    ''' </summary>
    <DataMember>
    Public Property PublishCalendarContactCategory As Integer

    ''' <summary>
    ''' Pupil Consent 1 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent1 As Boolean

    ''' <summary>
    ''' Pupil Consent 1 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent1Label As String

    ''' <summary>
    ''' Pupil Consent 2 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent2 As Boolean

    ''' <summary>
    ''' Pupil Consent 2 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent2Label As String

    ''' <summary>
    ''' Pupil Consent 3 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent3 As Boolean

    ''' <summary>
    ''' Pupil Consent 3 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent3Label As String

    ''' <summary>
    ''' Pupil Consent 4 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent4 As Boolean

    ''' <summary>
    ''' Pupil Consent 4 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent4Label As String

    ''' <summary>
    ''' Pupil Consent 5 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent5 As Boolean

    ''' <summary>
    ''' Pupil Consent 5 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent5Label As String

    ''' <summary>
    ''' Pupil Consent 6 Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent6 As Boolean

    ''' <summary>
    ''' Pupil Consent 6 Label Property
    ''' </summary>
    <DataMember>
    Public Property PupilConsent6Label As String

    ''' <summary>
    ''' Reply Email Property
    ''' </summary>
    <DataMember>
    Public Property ReplyEmail As String

    ''' <summary>
    ''' Request Consent to Email Given Property
    ''' </summary>
    <DataMember>
    Public Property RequestConsentToEmailGiven As Boolean

    ''' <summary>
    ''' Request Consent to Mail Given Property
    ''' </summary>
    <DataMember>
    Public Property RequestConsentToMailGiven As Boolean

    ''' <summary>
    ''' Request Consent to Phone Given Property
    ''' </summary>
    <DataMember>
    Public Property RequestConsentToPhoneGiven As Boolean

    ''' <summary>
    ''' Request Consent to Share to Partners Property
    ''' </summary>
    <DataMember>
    Public Property RequestConsentToShareToPartners As Boolean

    ''' <summary>
    ''' Request Consent to SMS Given Property
    ''' </summary>
    <DataMember>
    Public Property RequestConsentToSMSGiven As Boolean

    ''' <summary>
    ''' Send Email on Invoice Recalculation Property
    ''' </summary>
    <DataMember>
    Public Property SendEmailOnInvRecalc As Boolean

    ''' <summary>
    ''' Send Fees Applied Email To Individuals Property
    ''' </summary>
    <DataMember>
    Public Property SendFeesAppliedEmailToIndividuals As Boolean

    ''' <summary>
    ''' Send Fees Applied Email To Organisation Property
    ''' </summary>
    <DataMember>
    Public Property SendFeesAppliedEmailToOrganisation As Boolean

    ''' <summary>
    ''' Send Payment Schedule Changed Email Property
    ''' </summary>
    <DataMember>
    Public Property SendPaymentScheduleChangedEmail As Boolean

    ''' <summary>
    ''' Sibling Discount Property
    ''' </summary>
    <DataMember>
    Public Property SiblingDiscount As Single

    ''' <summary>
    ''' Sibling Discount Type Property
    ''' </summary>
    <DataMember>
    Public Property SiblingDiscountType As String

    ''' <summary>
    ''' SLA Require Signing Property
    ''' </summary>
    <DataMember>
    Public Property SLARequireSigning As Boolean

    ''' <summary>
    ''' SLA Sign Request Subject Property
    ''' </summary>
    <DataMember>
    Public Property SLASignRequestSubject As String

    ''' <summary>
    ''' Standard Invoice Heading Property
    ''' </summary>
    <DataMember>
    Public Property StandardInvoiceHeading As String

    ''' <summary>
    ''' Start Academic Year Month Property
    ''' </summary>
    <DataMember>
    Public Property StartAcademicYearMonth As Integer

    ''' <summary>
    ''' Activity plans that are not tuition are listed apart from the tuition plans.
    ''' </summary>
    <DataMember>
    Public Property SplitTuitionAndActivityPlans As Boolean

    ''' <summary>
    ''' Start School Age Property
    ''' </summary>
    <DataMember>
    Public Property StartSchoolAge As Byte

    ''' <summary>
    ''' Start School Year Month Property
    ''' </summary>
    <DataMember>
    Public Property StartSchoolYearMonth As Byte

    ''' <summary>
    ''' Switch to Next Year Month No. Property
    ''' </summary>
    <DataMember>
    Public Property SwitchToNextYearMonthNo As Integer

    ''' <summary>
    ''' Telephone Number Property
    ''' </summary>
    <DataMember>
    Public Property TelNo As String

    ''' <summary>
    ''' Termly SLAs Property
    ''' </summary>
    <DataMember>
    Public Property TermlySLAs As Boolean

    ''' <summary>
    ''' Use Area Property
    ''' </summary>
    <DataMember>
    Public Property UseArea As Boolean

    ''' <summary>
    ''' Use Bursary Property
    ''' </summary>
    <DataMember>
    Public Property UseBursary As Boolean

    ''' <summary>
    ''' Use Credit Reason Property
    ''' </summary>
    <DataMember>
    Public Property UseCreditReason As Boolean

    ''' <summary>
    ''' Use Department Property
    ''' </summary>
    <DataMember>
    Public Property UseDepartment As Boolean

    ''' <summary>
    ''' Use Ethnic Groups Property
    ''' </summary>
    <DataMember>
    Public Property UseEthnicGroups As Boolean

    ''' <summary>
    ''' Use Faculty Property
    ''' </summary>
    <DataMember>
    Public Property UseFaculty As Boolean

    ''' <summary>
    ''' Use Funding Property
    ''' </summary>
    <DataMember>
    Public Property UseFunding As Boolean

    ''' <summary>
    ''' Use Free School Meals Property
    ''' </summary>
    <DataMember>
    Public Property UseFSM As Boolean

    ''' <summary>
    ''' Use Genre Property
    ''' </summary>
    <DataMember>
    Public Property UseGenre As Boolean

    ''' <summary>
    ''' Use Generic Email for SLA Property
    ''' </summary>
    <DataMember>
    Public Property UseGenericEmailForSLA As Boolean

    ''' <summary>
    ''' Use Groups Property
    ''' </summary>
    <DataMember>
    Public Property UseGroups As Boolean

    ''' <summary>
    ''' Use Has Been In Care Property
    ''' </summary>
    <DataMember>
    Public Property UseHasBeenInCare As Boolean

    ''' <summary>
    ''' Use Is Carer Property
    ''' </summary>
    <DataMember>
    Public Property UseIsCarer As Boolean

    ''' <summary>
    ''' Use LAC Property
    ''' </summary>
    <DataMember>
    Public Property UseLAC As Boolean

    ''' <summary>
    ''' Use Local Authority Property
    ''' </summary>
    <DataMember>
    Public Property UseLocalAuthority As Boolean

    ''' <summary>
    ''' Use Nationality Property
    ''' </summary>
    <DataMember>
    Public Property UseNationality As Boolean

    ''' <summary>
    ''' Use Pronouns Property
    ''' </summary>
    <DataMember>
    Public Property UsePronouns As Boolean

    ''' <summary>
    ''' Use Pupil Exams Property
    ''' </summary>
    <DataMember>
    Public Property UsePupilExams As Boolean

    ''' <summary>
    ''' Use Pupil Premium Property
    ''' </summary>
    <DataMember>
    Public Property UsePupilPremium As Boolean

    ''' <summary>
    ''' Use Remission Property
    ''' </summary>
    <DataMember>
    Public Property UseRemission As Boolean

    ''' <summary>
    ''' Use SEN Property
    ''' </summary>
    <DataMember>
    Public Property UseSEN As Boolean

    ''' <summary>
    ''' Use Share Info Property
    ''' </summary>
    <DataMember>
    Public Property UseShareInfo As Boolean

    ''' <summary>
    ''' Use Subsidy Property
    ''' </summary>
    <DataMember>
    Public Property UseSubsidy As Boolean

    ''' <summary>
    ''' Use Teacher Break Allowance Property
    ''' </summary>
    <DataMember>
    Public Property UseTeacherBreakAllowance As Boolean

    ''' <summary>
    ''' Use Teacher Contracts Property
    ''' </summary>
    <DataMember>
    Public Property UseTeacherContracts As Boolean

    ''' <summary>
    ''' Use Teacher Travel Allowance Property
    ''' </summary>
    <DataMember>
    Public Property UseTeacherTravelAllowance As Boolean

    ''' <summary>
    ''' Use VAT Property
    ''' </summary>
    <DataMember>
    Public Property UseVAT As Boolean

    ''' <summary>
    ''' Users Default to Business Email Property
    ''' </summary>
    <DataMember>
    Public Property UsersDefaultToBusinessEmail As Boolean

    ''' <summary>
    ''' Use Country Property
    ''' </summary>
    <DataMember>
    Public Property UseCountry As Boolean

    ''' <summary>
    ''' Write Off Limit Property
    ''' </summary>
    <DataMember>
    Public Property WriteOffLimit As Decimal

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Every member gets its start value here, so a property added to the class also needs a
    ''' line in this constructor. A String left out would start as Nothing instead of "".
    ''' DataContractSerializer does not run this constructor when it reads an object, so members
    ''' missing from the payload keep their type default (Nothing for strings) rather than these
    ''' values.
    ''' </summary>
    Public Sub New()
        ' Boolean, numeric and Guid members already default to False, zero and Guid.Empty, so
        ' these assignments change nothing at runtime. They keep the full list of start values
        ' in one place. Dropping one of them would not alter behaviour, but dropping a String
        ' line would.
        AllowCreditReallocation = False
        AllowNotCurrentlyAtSchool = False
        AllowTransactionDeletion = False
        ' The sibling discount switches are independent Booleans, so nothing here stops more
        ' than one being True at once. Any precedence between them is decided by the code that
        ' reads them.
        ApplySiblingDiscountAcrossAll = False
        ApplySiblingDiscountAcrossGroupsAndTuition = False
        ApplySiblingDiscountAcrossTuition = False
        ApplySiblingDiscountToFirstSibling = False
        AutoGenerateRefunds = False
        BillSchoolsByFinancialYear = False
        ' Strings are set to "" rather than left as Nothing, so code reading a freshly built
        ' instance can call string members without a null check. This lasts only until a
        ' caller assigns Nothing, because the setters accept any value.
        BusinessName = ""
        ' Byte members (CalculateTeacherTravel, DDDayOfMonth, DDFirstMonth, StartSchoolAge,
        ' StartSchoolYearMonth) hold only 0 to 255. With integer overflow checks on, as they
        ' are by default, assigning a larger Integer such as 300 throws OverflowException
        ' instead of wrapping.
        CalculateTeacherTravel = 0
        CalculationOrder = 0
        CountryCode = ""
        CreditsRequireAuthorisation = False
        CultureCode = ""
        ' Day and month start at 0, which lies outside 1 to 31 and 1 to 12. A value read
        ' before it is set is therefore not a real calendar day or month.
        DDDayOfMonth = 0
        DDFirstMonth = 0
        EducationSystem = 0
        EmailAddress = ""
        EnquiryTelNo = ""
        ' Guid.Empty is the same value as New Guid(), so this line and the one for Language
        ' restate the default. A Guid can never be Nothing, so these members always hold some
        ' value.
        ExemptVATCode = Guid.Empty
        FinalInstallmentDue = 0
        FinanceReplyEmailIndividual = ""
        FinanceReplyEmailOrganisation = ""
        ' FinancialYearStartMonth, StartAcademicYearMonth and SwitchToNextYearMonthNo are
        ' Integer, unlike the Byte month below. Copying between them is a narrowing conversion
        ' that Option Strict On rejects without an explicit CByte.
        FinancialYearStartMonth = 0
        FTPHost = ""
        FTPPassword = ""
        ' FTPPort is a Long, and nothing in this class limits it to the 0 to 65535 range of a
        ' TCP port. It starts at 0, which is not a port a client connects to.
        FTPPort = 0
        FTPUsername = ""
        FromEmail = ""
        InstallmentOption = ""
        ' Language is a Guid like ExemptVATCode, not a culture string. Culture text lives in
        ' CultureCode, so the two are set separately.
        Language = Guid.Empty
        Modules = 0
        NoOfTerms = 0
        ProcessAbsenceNotifications = False
        PublishCalendarContactCategory = 0
        ' Each consent flag pairs with the label of the same number, and both start off and
        ' empty. Adding a seventh pair means a DataMember property for the flag and one for
        ' the label, plus two lines here.
        PupilConsent1 = False
        PupilConsent1Label = ""
        PupilConsent2 = False
        PupilConsent2Label = ""
        PupilConsent3 = False
        PupilConsent3Label = ""
        PupilConsent4 = False
        PupilConsent4Label = ""
        PupilConsent5 = False
        PupilConsent5Label = ""
        PupilConsent6 = False
        PupilConsent6Label = ""
        ReplyEmail = ""
        RequestConsentToEmailGiven = False
        RequestConsentToMailGiven = False
        RequestConsentToPhoneGiven = False
        RequestConsentToShareToPartners = False
        RequestConsentToSMSGiven = False
        ' The email switches start off, so a new instance sends nothing on invoice
        ' recalculation, fees applied or payment schedule changes until they are set.
        SendEmailOnInvRecalc = False
        SendFeesAppliedEmailToIndividuals = False
        SendFeesAppliedEmailToOrganisation = False
        SendPaymentScheduleChangedEmail = False
        ' SiblingDiscount is a Single, so a value such as 0.1 is stored as the nearest binary
        ' fraction (about 0.100000001). Equality tests against a literal can fail, so compare
        ' with a tolerance.
        SiblingDiscount = 0
        SiblingDiscountType = ""
        SLARequireSigning = False
        SLASignRequestSubject = ""
        StandardInvoiceHeading = ""
        StartAcademicYearMonth = 0
        SplitTuitionAndActivityPlans = False
        StartSchoolAge = 0
        ' StartSchoolYearMonth is a Byte while the other month fields are Integer. Reading it
        ' into an Integer widens without loss, but the reverse needs CByte and throws above
        ' 255.
        StartSchoolYearMonth = 0
        SwitchToNextYearMonthNo = 0
        TelNo = ""
        TermlySLAs = False
        UseArea = False
        UseBursary = False
        UseCreditReason = False
        UseDepartment = False
        UseEthnicGroups = False
        UseFaculty = False
        UseFunding = False
        UseFSM = False
        UseGenre = False
        UseGenericEmailForSLA = False
        UseGroups = False
        UseHasBeenInCare = False
        UseIsCarer = False
        UseLAC = False
        UseLocalAuthority = False
        UseNationality = False
        UsePronouns = False
        UsePupilExams = False
        UsePupilPremium = False
        UseRemission = False
        UseSEN = False
        UseShareInfo = False
        UseSubsidy = False
        UseTeacherBreakAllowance = False
        UseTeacherContracts = False
        UseTeacherTravelAllowance = False
        UseVAT = False
        UsersDefaultToBusinessEmail = False
        UseCountry = False
        ' WriteOffLimit is a Decimal, so money amounts are held exactly. For example, 0.1 +
        ' 0.2 gives 0.3 with no rounding error, which a Single or Double would not.
        WriteOffLimit = 0
    End Sub

#End Region

End Class
