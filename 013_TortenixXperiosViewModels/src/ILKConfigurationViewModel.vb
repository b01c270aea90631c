' Exposes one business's configuration settings to a view model as a flat set of getters: address
' and contact text, on/off switches, discount and invoicing settings, consent wording, teacher
' permissions and connection details. The model property is the only member with a setter, so code
' holding this interface can read settings but can only change them by assigning a different
' model. Each value is typed as a caller receives it, including nullable dates and Guids, Byte
' ages and day counts, and plain Integers for coded options, so range and Nothing checks are left
' to the caller.
Imports Tortenix.Xperios.Models

Public Interface ILKConfigurationViewModel
	Inherits ILKBaseViewModel


	''' <summary>
	''' The only settable member here; every property that follows has no setter, so any change made
	''' through this interface has to go through this model.
	''' </summary>
	Overloads Property LKConfigurationModel As LKConfigurationModel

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
	''' <summary>
	''' Non-nullable Guid, unlike the Guid? consent service types further down, so a caller gets no
	''' Nothing to test for here.
	''' </summary>
	ReadOnly Property Language As Guid
	ReadOnly Property CompanyNo As String
	ReadOnly Property VATNumber As String
	ReadOnly Property EducationSector As String
	''' <summary>
	''' Each Use flag is a plain Boolean with no third state, so at this level a setting that was
	''' never stored cannot be told apart from False.
	''' </summary>
	ReadOnly Property UseArea As Boolean
	ReadOnly Property UseDepartment As Boolean
	ReadOnly Property UseCreditReason As Boolean
	ReadOnly Property UseFunding As Boolean
	ReadOnly Property UseRemission As Boolean
	ReadOnly Property UseSubsidy As Boolean
	ReadOnly Property UseGroups As Boolean
	ReadOnly Property UseFaculty As Boolean
	ReadOnly Property UseEthnicGroups As Boolean
	ReadOnly Property UsePupilSchools As Boolean
	ReadOnly Property UseBursary As Boolean
	ReadOnly Property UseLAC As Boolean
	ReadOnly Property UseSEN As Boolean
	ReadOnly Property UseHasBeenInCare As Boolean
	ReadOnly Property UseIsCarer As Boolean
	ReadOnly Property UseNationality As Boolean
	ReadOnly Property UseCountry As Boolean
	ReadOnly Property UseGiftAid As Boolean
	ReadOnly Property UsePronouns As Boolean
	ReadOnly Property FromEmail As String
	ReadOnly Property ReplyEmail As String
	ReadOnly Property UsersDefaultToBusinessEmail As Boolean
	ReadOnly Property EnquiryTelNo As String
	ReadOnly Property PupilDsc As String
	''' <summary>
	''' Typed Boolean despite the URL in the name, as is the next member, so each carries only a
	''' yes/no value and no address can be read from it.
	''' </summary>
	ReadOnly Property StdEmailTemplateImage1URL As Boolean
	ReadOnly Property StdEmailTemplateImage2URL As Boolean
	''' <summary>
	''' Both colour values come back as unparsed Strings, so any format check or conversion to a
	''' colour is left to the caller.
	''' </summary>
	ReadOnly Property StdEmailTemplateHighlightColourHex As String
	ReadOnly Property StdEmailTemplateHighlightForeColourHex As String
	''' <summary>
	''' These ages are Byte, so each lies between 0 and 255 and is never negative; Byte arithmetic
	''' in Visual Basic stays Byte, so under the default overflow checking a result such as 16 - 18
	''' throws unless the operands are widened first.
	''' </summary>
	ReadOnly Property AdultAge As Byte
	ReadOnly Property ChildResponsibilityAge As Byte
	ReadOnly Property MinimumAgeForContactInfo As Byte
	''' <summary>
	''' Decimal keeps money amounts such as 0.10 exact; SiblingDiscount below is a Single and does
	''' not.
	''' </summary>
	ReadOnly Property WriteOffLimit As Decimal
	ReadOnly Property CreditsRequireAuthorisation As Boolean
	ReadOnly Property AutoGenerateRefunds As Boolean
	ReadOnly Property UseGenre As Boolean
	ReadOnly Property UsePupilExams As Boolean
	ReadOnly Property UseTeacherContracts As Boolean
	ReadOnly Property UseLocalAuthority As Boolean
	ReadOnly Property UseVAT As Boolean
	ReadOnly Property UseFSM As Boolean
	ReadOnly Property UsePupilPremium As Boolean
	''' <summary>
	''' The discount type is a free String and the amount below is a Single, and nothing here links
	''' the two. A Single holds about seven significant digits, so 12.5 is stored exactly but 0.1
	''' comes back as roughly 0.100000001; convert to Decimal before any money arithmetic.
	''' </summary>
	ReadOnly Property SiblingDiscountType As String
	ReadOnly Property SiblingDiscount As Single
	''' <summary>
	''' The six ApplySiblingDiscount flags are independent Booleans, so the interface does not stop
	''' combinations such as AcrossAll and AcrossGroups both being True; code applying them decides
	''' which one wins.
	''' </summary>
	ReadOnly Property ApplySiblingDiscountToFirstSibling As Boolean
	ReadOnly Property ApplySiblingDiscountAcrossAll As Boolean
	ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean
	ReadOnly Property ApplySiblingDiscountAcrossGroups As Boolean
	ReadOnly Property ApplySiblingDiscountAcrossTuition As Boolean
	ReadOnly Property ApplySiblingDiscountsAcrossResources As Boolean
	''' <summary>
	''' CalculationOrder, EducationSystem and EducationMode are bare Integers rather than enums, so
	''' nothing at this level limits the values they can hold.
	''' </summary>
	ReadOnly Property CalculationOrder As Integer
	ReadOnly Property EducationSystem As Integer
	ReadOnly Property UseMedicalNotes As Boolean
	ReadOnly Property UseSpecialAccess As Boolean
	ReadOnly Property UseShareInfo As Boolean
	ReadOnly Property UseInterest As Boolean
	ReadOnly Property EducationMode As Integer
	''' <summary>
	''' Month values use mixed types: these are Integer while DDFirstMonth is Byte. Byte widens to
	''' Integer implicitly, so comparing them needs no cast, but neither type keeps a value within 1
	''' to 12.
	''' </summary>
	ReadOnly Property StartAcademicYearMonth As Integer
	ReadOnly Property StartSchoolYearMonth As Integer
	ReadOnly Property StartSchoolAge As Integer
	ReadOnly Property EndSchoolAge As Integer
	ReadOnly Property SchoolYear1Age As Integer
	ReadOnly Property AllowTeachersToSeeFinances As Boolean
	ReadOnly Property AllowTeachersToSeeContactInfo As Boolean
	ReadOnly Property AllowTeachersToManagePupils As Boolean
	ReadOnly Property AllowTeachersToAlterScheduleTimes As Boolean
	ReadOnly Property AllowTeachersToAlterScheduleDurations As Boolean
	ReadOnly Property AllowTeachersToCreateActivities As Boolean
	ReadOnly Property AllowTeachersToCancelApplications As Boolean
	ReadOnly Property AllowTeachersToSendEmails As Boolean
	ReadOnly Property AllowNotCurrentlyAtSchool As Boolean
	ReadOnly Property AdditionalAdultContactDsc As String
	ReadOnly Property FinalInstallmentDue As Integer
	ReadOnly Property InstallmentOption As String
	ReadOnly Property Modules As Integer
	ReadOnly Property ManualDebtorAccountNo As Boolean
	ReadOnly Property DLInvoiceNoPrefix As String
	ReadOnly Property SwitchBackToHomeDelay As Integer
	ReadOnly Property SwitchToNextYearMonthNo As Integer
	ReadOnly Property GiftAidAgreeText As String
	ReadOnly Property GiftAidDisagreeText As String
	ReadOnly Property DDFirstMonth As Byte
	ReadOnly Property DDDayOfMonth As Byte
	ReadOnly Property TermlyAdvancePaymentDays As Byte
	ReadOnly Property MonthlyAdvancePaymentDays As Byte
	ReadOnly Property MaxNumberOfMonthlyInstallments As Byte
	''' <summary>
	''' Nullable, as is LastDDSubmission below; check HasValue before reading Value, which throws
	''' InvalidOperationException when no date is held.
	''' </summary>
	ReadOnly Property CurrentPayclaimPeriodEnds As Date?
	''' <summary>
	''' Typed Byte rather than Boolean, so it can carry more than two values.
	''' </summary>
	ReadOnly Property CalculateTeacherTravel As Byte
	ReadOnly Property PayClaimIncludeMonths As Byte
	ReadOnly Property InvoiceFooter As String
	ReadOnly Property PaymentInfo As String
	ReadOnly Property SendPaymentScheduleChangedEmail As Boolean
	ReadOnly Property SendPaymentScheduleStatusEmail As Boolean
	ReadOnly Property SendFeesAppliedEmailToIndividuals As Boolean
	ReadOnly Property SendFeesAppliedEmailToOrganisation As Boolean
	ReadOnly Property LastDDSubmission As Date?
	ReadOnly Property DebtorReminderPeriod As Integer
	ReadOnly Property DebtorOrganisationReminderPeriod As Integer
	ReadOnly Property BillSchoolsByFinancialYear As Boolean
	ReadOnly Property FinancialYearStartMonth As Integer
	ReadOnly Property PublishCalendarContactCategory As Integer
	ReadOnly Property AllowTwoTierEvents As Boolean
	ReadOnly Property AllowSchoolConnections As Boolean
	ReadOnly Property ManagePayClaims As Boolean
	ReadOnly Property DBSInfoText As String
	ReadOnly Property ExemptVATCode As Guid
	ReadOnly Property StandardInvoiceHeading As String
	ReadOnly Property IndividualInvoiceDueDays As Integer
	ReadOnly Property OrganisationInvoiceDueDays As Integer
	ReadOnly Property SchoolsConfirmDiary As Boolean
	ReadOnly Property SchoolsConfirmEmailFrequency As Integer
	ReadOnly Property SLAChangeText As String
	ReadOnly Property InsistOnRegisterKeys As Boolean
	ReadOnly Property AssignWaitingListTo As String
	ReadOnly Property FinanceReplyEmailIndividual As String
	ReadOnly Property FinanceReplyEmailOrganisation As String
	ReadOnly Property AnonymisePupilAfterActiveYears As Byte
	ReadOnly Property AnonymiseDebtorAfterActiveYears As Byte
	ReadOnly Property AnonymiseTeacherAfterActiveYears As Byte
	ReadOnly Property TwitterFeed As String
	''' <summary>
	''' Consent settings come in six numbered slots, each spread across Label, Question,
	''' ServiceTypeCategoryGroup, ServiceType, IncludeAdult and the plain PupilConsentN flag. A slot
	''' is complete only when the same number is read from every group, and adding a seventh slot
	''' means adding a member to each of the six groups and to every implementation.
	''' </summary>
	ReadOnly Property PupilConsent1Label As String
	ReadOnly Property PupilConsent2Label As String
	ReadOnly Property PupilConsent3Label As String
	ReadOnly Property PupilConsent4Label As String
	ReadOnly Property PupilConsent5Label As String
	ReadOnly Property PupilConsent6Label As String
	ReadOnly Property PupilConsent1Question As String
	ReadOnly Property PupilConsent2Question As String
	ReadOnly Property PupilConsent3Question As String
	ReadOnly Property PupilConsent4Question As String
	ReadOnly Property PupilConsent5Question As String
	ReadOnly Property PupilConsent6Question As String
	ReadOnly Property PupilConsent1ServiceTypeCategoryGroup As Integer
	ReadOnly Property PupilConsent2ServiceTypeCategoryGroup As Integer
	ReadOnly Property PupilConsent3ServiceTypeCategoryGroup As Integer
	ReadOnly Property PupilConsent4ServiceTypeCategoryGroup As Integer
	ReadOnly Property PupilConsent5ServiceTypeCategoryGroup As Integer
	ReadOnly Property PupilConsent6ServiceTypeCategoryGroup As Integer
	''' <summary>
	''' Unlike the Integer category groups above, the service types are Guid?, so a slot can have a
	''' category group with no service type.
	''' </summary>
	ReadOnly Property PupilConsent1ServiceType As Guid?
	ReadOnly Property PupilConsent2ServiceType As Guid?
	ReadOnly Property PupilConsent3ServiceType As Guid?
	ReadOnly Property PupilConsent4ServiceType As Guid?
	ReadOnly Property PupilConsent5ServiceType As Guid?
	ReadOnly Property PupilConsent6ServiceType As Guid?
	ReadOnly Property PupilConsent1IncludeAdult As Boolean
	ReadOnly Property PupilConsent2IncludeAdult As Boolean
	ReadOnly Property PupilConsent3IncludeAdult As Boolean
	ReadOnly Property PupilConsent4IncludeAdult As Boolean
	ReadOnly Property PupilConsent5IncludeAdult As Boolean
	ReadOnly Property PupilConsent6IncludeAdult As Boolean
	ReadOnly Property MarketingPreferenceText As String
	ReadOnly Property RequestConsentToEmailGiven As Boolean
	ReadOnly Property RequestConsentToSMSGiven As Boolean
	ReadOnly Property RequestConsentToMailGiven As Boolean
	ReadOnly Property RequestConsentToPhoneGiven As Boolean
	ReadOnly Property RequestConsentToShareToPartners As Boolean
	ReadOnly Property PupilConsent1 As Boolean
	ReadOnly Property PupilConsent2 As Boolean
	ReadOnly Property PupilConsent3 As Boolean
	ReadOnly Property PupilConsent4 As Boolean
	ReadOnly Property PupilConsent5 As Boolean
	ReadOnly Property PupilConsent6 As Boolean
	ReadOnly Property UseTeacherTravelAllowance As Boolean
	ReadOnly Property UseTeacherBreakAllowance As Boolean
	ReadOnly Property RequestBookerIsJnrPupil As Boolean
	ReadOnly Property ShowIncomeOnPayClaim As Boolean
	ReadOnly Property DDMandateFormLink As String
	ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools As Boolean
	ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres As Boolean
	ReadOnly Property DeliveryQuestionText As String
	''' <summary>
	''' Six fixed term slots. NoOfTerms is a separate Integer and nothing here keeps it between 1
	''' and 6, so code that picks a slot by term number has to guard against values outside that
	''' range.
	''' </summary>
	ReadOnly Property OrganisationTerm1InvoiceDays As Integer
	ReadOnly Property OrganisationTerm2InvoiceDays As Integer
	ReadOnly Property OrganisationTerm3InvoiceDays As Integer
	ReadOnly Property OrganisationTerm4InvoiceDays As Integer
	ReadOnly Property OrganisationTerm5InvoiceDays As Integer
	ReadOnly Property OrganisationTerm6InvoiceDays As Integer
	ReadOnly Property NoOfTerms As Integer
	ReadOnly Property AutoReAllocateOverPayments As Boolean
	ReadOnly Property UseSchoolYear As Boolean
	ReadOnly Property AllowTeachersToAddRemoveStock As Boolean
	ReadOnly Property SendEmailOnInvRecalc As Boolean
	ReadOnly Property SendScheduledPaymentEmail As Boolean
	ReadOnly Property SendScheduledPaymentProcessedEmail As Boolean
	ReadOnly Property AllocatePaymentsOption As Integer
	ReadOnly Property OnBoardingRequired As Boolean
	ReadOnly Property InsistOnTaskResults As Boolean
	ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays As Integer
	ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays As Integer
	ReadOnly Property AllowTeachersToSendSMS As Boolean
	ReadOnly Property CombineInvoices As Boolean
	ReadOnly Property WarnIfPupilAlreadyInActivity As Boolean
	ReadOnly Property SLARequireSigning As Boolean
	ReadOnly Property AutoApplyServiceRequests As Boolean
	ReadOnly Property ProcessAbsenceNotifications As Boolean
	ReadOnly Property HidePortalFinancials As Boolean
	ReadOnly Property CombineSLAs As Boolean
	ReadOnly Property TermlySLAs As Boolean
	ReadOnly Property AllowCreditReallocation As Boolean
	ReadOnly Property AllowTransactionDeletion As Boolean
	ReadOnly Property AutoCollectPayments As Boolean
	ReadOnly Property SignSLAText As String
	ReadOnly Property AllowOrganisations As Boolean
	ReadOnly Property AllowIndividuals As Boolean
	ReadOnly Property ShowSLASignedOnSchedules As Boolean
	''' <summary>
	''' FTPPort is a Long although TCP ports stop at 65535, so any range check is left to the code
	''' that opens the connection.
	''' </summary>
	ReadOnly Property FTPHost As String
	ReadOnly Property FTPPort As Long
	ReadOnly Property FTPUsername As String
	ReadOnly Property FTPPassword As String

End Interface
