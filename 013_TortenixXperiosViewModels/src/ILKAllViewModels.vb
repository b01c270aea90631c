' Declares the view-model contracts for invoices, journals, receipts, refunds, dashboards, data
' points, debtors, diary entries, discount codes, events, exams, exports and group records. Each
' interface pairs one writable property holding a model object from the imported models namespace
' with read-only properties whose types follow that model's fields. Consumers therefore read
' values through the interface and replace the model object to change them. Every interface
' extends ILKBaseViewModel, ILKLedgerTransactionViewModel or ILKPupilActivityViewModel, so code
' written against one of those bases can handle several of these types. A nullable type such as
' Guid? or Date? marks a value the contract allows to be missing; a non-nullable one always has a
' value.
Imports Tortenix.Xperios.Models

''' <summary>
''' Extends the ledger-transaction contract rather than ILKBaseViewModel, so an implementer also
''' carries every member that contract declares, and an invoice line can be passed wherever a ledger
''' transaction is expected.
''' </summary>
Public Interface ILKDLInvoiceLineViewModel
    Inherits ILKLedgerTransactionViewModel
    ''' <summary>
    ''' This is the only member declared here with a setter, so assigning a new model is the only
    ''' way to change the line's data through this interface.
    ''' </summary>
    Property LKDLInvoiceLineModel As LKDLInvoiceLineModel
    ReadOnly Property TransLineNo As Integer
    ReadOnly Property VATCode As Guid
    ReadOnly Property VATRate As Decimal
    ReadOnly Property Cost As Decimal
    ''' <summary>
    ''' Each deduction pairs an optional Guid? reference with a non-nullable Decimal amount. Because
    ''' the amount has no Nothing state, it cannot by itself show that the reference is absent, so
    ''' check the reference as well.
    ''' </summary>
    ReadOnly Property Subsidy As Guid?
    ReadOnly Property SubsidyAmt As Decimal
    ReadOnly Property SubsidyTransLineID As Guid?
    ReadOnly Property Bursary1 As Guid?
    ReadOnly Property Bursary2 As Guid?
    ReadOnly Property Bursary1Amt As Decimal
    ReadOnly Property Bursary2Amt As Decimal
    ReadOnly Property Remission As Guid?
    ReadOnly Property RemissionAmt As Decimal
    ReadOnly Property DiscountCodeID As Guid?
    ReadOnly Property DiscountCodeAmt As Decimal
    ReadOnly Property DiscountDsc As String
    ReadOnly Property SiblingDiscount As Decimal
    ReadOnly Property MultiDiscount As Decimal
    ''' <summary>
    ''' All monetary values in this contract are Decimal, which holds decimal fractions such as 0.01
    ''' exactly, so sums and differences of these amounts do not drift the way Single or Double
    ''' values can.
    ''' </summary>
    ReadOnly Property Discount As Decimal
    ReadOnly Property DeliveryCharge As Decimal
    ReadOnly Property GoodsValue As Decimal
    ReadOnly Property VATValue As Decimal
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property ServiceType As Guid
    ''' <summary>
    ''' A Byte limits SourceType to 0 through 255. The paired SourceID is optional, so a line can
    ''' carry a source type with no source record.
    ''' </summary>
    ReadOnly Property SourceType As Byte
    ReadOnly Property SourceID As Guid?
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property PupilID As Guid?
    ReadOnly Property Reference As String
    ''' <summary>
    ''' String is a reference type, so this and the other description strings may be Nothing as well
    ''' as empty; display code should handle both.
    ''' </summary>
    ReadOnly Property CalculationDsc As String
End Interface
''' <summary>
''' The invoice header extends ILKBaseViewModel, not the ledger-transaction contract that its lines,
''' receipts and refunds use, so code written against that ledger contract cannot take an invoice
''' header.
''' </summary>
Public Interface ILKDLInvoiceViewModel
    Inherits ILKBaseViewModel
    Property LKDLInvoiceModel As LKDLInvoiceModel
    ReadOnly Property TransNo As Integer
    ''' <summary>
    ''' TransDate is a non-nullable Date and cannot represent a missing value. ExportedDate is the
    ''' only nullable date in this contract.
    ''' </summary>
    ReadOnly Property TransDate As Date
    ReadOnly Property Debtor As Guid
    ReadOnly Property TransValue As Decimal
    ''' <summary>
    ''' TransValue and PaidValue are independent read-only Decimals, and nothing in the contract
    ''' keeps PaidValue at or below TransValue.
    ''' </summary>
    ReadOnly Property PaidValue As Decimal
    ReadOnly Property Status As String
    ReadOnly Property OrderNo As String
    ReadOnly Property InvoiceHeading As String
    ReadOnly Property AcademicYear As Guid
    ''' <summary>
    ''' AcademicYear is required here while AcademicYearTerm is optional, so a term is only present
    ''' under a year.
    ''' </summary>
    ReadOnly Property AcademicYearTerm As Guid?
    ''' <summary>
    ''' InvoiceType is a Byte, so its values fall in 0 through 255.
    ''' </summary>
    ReadOnly Property InvoiceType As Byte
    ReadOnly Property PaymentSchedule As Guid?
    ReadOnly Property CreatedBy As Guid
    ReadOnly Property Tags As String
    ReadOnly Property ExportedDate As Date?
End Interface
''' <summary>
''' Unlike the invoice header, the journal declares AcademicYear as Guid?, so code comparing a
''' journal's year with its invoice's year must handle Nothing on the journal side.
''' </summary>
Public Interface ILKDLJournalViewModel
    Inherits ILKBaseViewModel
    Property LKDLJournalModel As LKDLJournalModel
    ReadOnly Property TransNo As Integer
    ReadOnly Property TransDate As Date
    ReadOnly Property Debtor As Guid
    ReadOnly Property TransValue As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property AcademicYear As Guid?
    ReadOnly Property AcademicYearTerm As Guid?
    ''' <summary>
    ''' InvoiceTransID is non-nullable here, so every journal carries an invoice identifier of type
    ''' Guid.
    ''' </summary>
    ReadOnly Property InvoiceTransID As Guid
End Interface
''' <summary>
''' Receipts extend the ledger-transaction contract like invoice lines and refunds, so these three
''' can be handled through that shared type.
''' </summary>
Public Interface ILKDLReceiptViewModel
    Inherits ILKLedgerTransactionViewModel
    Property LKDLReceiptModel As LKDLReceiptModel
    ReadOnly Property TransNo As Integer
    ReadOnly Property TransValue As Decimal
    ReadOnly Property ReceiptType As Byte
    ReadOnly Property ChequeNo As String
    ReadOnly Property Debtor As Guid
    ReadOnly Property InvoiceTransID As Guid
    ''' <summary>
    ''' CardTransaction is optional. ChequeNo and PaySlipNo are strings that may be Nothing, and
    ''' PaySlipDate is nullable independently of PaySlipNo.
    ''' </summary>
    ReadOnly Property CardTransaction As Guid?
    ReadOnly Property PaySlipNo As String
    ReadOnly Property PaySlipDate As Date?
    ReadOnly Property AcademicYear As Guid?
End Interface
''' <summary>
''' Refund lines extend ILKBaseViewModel, while the refund header below extends the
''' ledger-transaction contract. Code handling ledger transactions therefore sees refund headers but
''' not refund lines.
''' </summary>
Public Interface ILKDLRefundLineViewModel
    Inherits ILKBaseViewModel
    Property LKDLRefundLineModel As LKDLRefundLineModel
    ReadOnly Property TransID As Guid
    ''' <summary>
    ''' RefundType is a Byte, limited to 0 through 255, and CardTransaction and ManualRef may both
    ''' be missing.
    ''' </summary>
    ReadOnly Property RefundType As Byte
    ReadOnly Property CardTransaction As Guid?
    ReadOnly Property ManualRef As String
    ReadOnly Property TransValue As Decimal
End Interface
Public Interface ILKDLRefundViewModel
    Inherits ILKLedgerTransactionViewModel
    Property LKDLRefundModel As LKDLRefundModel
    ReadOnly Property TransNo As Integer
    ReadOnly Property TransValue As Decimal
    ReadOnly Property Debtor As Guid
    ReadOnly Property InvoiceTransID As Guid
    ReadOnly Property CreatedBy As Guid
    ''' <summary>
    ''' AuthorisedDate and AuthorisedBy are separately nullable, and nothing in the contract
    ''' requires them to be set together, so check each one on its own.
    ''' </summary>
    ReadOnly Property AuthorisedDate As Date?
    ReadOnly Property AuthorisedBy As Guid?
End Interface
''' <summary>
''' Dashboard items name a query by Guid and describe each axis with an Integer operator and a
''' column name string.
''' </summary>
Public Interface ILKDashboardItemViewModel
    Inherits ILKBaseViewModel
    Property LKDashboardItemModel As LKDashboardItemModel
    ReadOnly Property DashboardItemDsc As String
    ReadOnly Property QueryID As Guid
    ReadOnly Property XAxisOperator As Integer
    ReadOnly Property XAxisColumn As String
    ReadOnly Property YAxisOperator As Integer
    ReadOnly Property YAxisColumn As String
End Interface
''' <summary>
''' DashboardItem and UserID are both required Guids, and ChartType is a plain Integer with no range
''' fixed by the contract.
''' </summary>
Public Interface ILKDashboardPartViewModel
    Inherits ILKBaseViewModel
    Property LKDashboardPartModel As LKDashboardPartModel
    ReadOnly Property DashboardPartDsc As String
    ReadOnly Property DashboardItem As Guid
    ReadOnly Property UserID As Guid
    ReadOnly Property ChartType As Integer
End Interface
Public Interface ILKDataPointEventViewModel
    Inherits ILKBaseViewModel
    Property LKDataPointEventModel As LKDataPointEventModel
    ReadOnly Property DataPoint As Guid
    ''' <summary>
    ''' The brackets make this an escaped identifier. Callers still write .DateTime, and its type is
    ''' the VB Date keyword, which is System.DateTime.
    ''' </summary>
    ReadOnly Property [DateTime] As Date
    ReadOnly Property ContactID As Guid
    ''' <summary>
    ''' DataValue is an Integer and DataXML is a String, so any structure inside DataXML is not
    ''' typed by this contract.
    ''' </summary>
    ReadOnly Property DataValue As Integer
    ReadOnly Property DataXML As String
End Interface
Public Interface ILKDataPointViewModel
    Inherits ILKBaseViewModel
    Property LKDataPointModel As LKDataPointModel
    ReadOnly Property DataPointDsc As String
    ReadOnly Property Campaign As Guid
    ''' <summary>
    ''' Award is an Integer and RecordRepeats a Boolean; Campaign is a required Guid.
    ''' </summary>
    ReadOnly Property Award As Integer
    ReadOnly Property RecordRepeats As Boolean
End Interface
''' <summary>
''' The debtor contract combines account, direct-debit, balance and contact fields in one read-only
''' view, so a caller can show a debtor without reading another contract.
''' </summary>
Public Interface ILKDebtorViewModel
    Inherits ILKBaseViewModel
    Property LKDebtorModel As LKDebtorModel
    ReadOnly Property AccountNo As String
    ReadOnly Property DebtorStatus As String
    ReadOnly Property DebtAllowanceDate As Date?
    ReadOnly Property DebtAllowanceNotes As String
    ReadOnly Property InstallmentOption As String
    ''' <summary>
    ''' Sort codes and account numbers are strings rather than numbers, which keeps leading zeros.
    ''' For example, a sort code beginning with 0 would lose that digit if it were stored as an
    ''' Integer.
    ''' </summary>
    ReadOnly Property DDSortCode As String
    ReadOnly Property DDAccountNo As String
    ReadOnly Property DDAccountName As String
    ''' <summary>
    ''' DDAmount and DDSubmittedAmount are non-nullable Decimals, while the direct-debit dates are
    ''' nullable, so a debtor can report amounts with no matching date.
    ''' </summary>
    ReadOnly Property DDAmount As Decimal
    ReadOnly Property DDRef As String
    ReadOnly Property DDStartDate As Date?
    ReadOnly Property DDNextPaymentDate As Date?
    ReadOnly Property DDSubmittedAmount As Decimal
    ReadOnly Property DDSubmittedDate As Date?
    ReadOnly Property GiftAidAgreementDate As Date?
    ReadOnly Property LastPaymentReminder As Date?
    ''' <summary>
    ''' OutstandingBalance and ScheduledPayments are separate Decimals. The contract does not tie
    ''' either one to the invoice or receipt values above.
    ''' </summary>
    ReadOnly Property OutstandingBalance As Decimal
    ReadOnly Property ScheduledPayments As Decimal
    ReadOnly Property LastInvoiceDate As Date?
    ReadOnly Property LastPaymentDate As Date?
    ReadOnly Property LastCardPaymentStatus As String
    ReadOnly Property ContactName As String
    ''' <summary>
    ''' Individual is a Boolean kept beside both ContactName and the Title, FirstName and LastName
    ''' parts, so all of them are available whichever way a name is shown.
    ''' </summary>
    ReadOnly Property Individual As Boolean
    ReadOnly Property ContactCategory As Integer
    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property Email As String
    ReadOnly Property FinanceEmail As String
    ReadOnly Property Mobile1 As String
    ReadOnly Property LandLine1 As String
    ''' <summary>
    ''' This identifier is optional, and BlockAllCommunication is a plain Boolean that is always
    ''' present.
    ''' </summary>
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BlockAllCommunication As Boolean
End Interface
Public Interface ILKDefaultImageViewModel
    Inherits ILKBaseViewModel
    Property LKDefaultImageModel As LKDefaultImageModel
    ReadOnly Property DefaultImageName As String
    ''' <summary>
    ''' DefaultImageType is an Integer with no range fixed by the contract.
    ''' </summary>
    ReadOnly Property DefaultImageType As Integer
End Interface
Public Interface ILKDepartmentViewModel
    Inherits ILKBaseViewModel
    Property LKDepartmentModel As LKDepartmentModel
    ''' <summary>
    ''' The department contract adds only a description string to the base members.
    ''' </summary>
    ReadOnly Property DepartmentDsc As String
End Interface
''' <summary>
''' Deposits extend ILKBaseViewModel, not the ledger-transaction contract used by receipts, even
''' though both carry ReceiptType as a Byte.
''' </summary>
Public Interface ILKDepositViewModel
    Inherits ILKBaseViewModel
    Property LKDepositModel As LKDepositModel
    ReadOnly Property TransDate As Date
    ReadOnly Property TransValue As Decimal
    ReadOnly Property ReceiptType As Byte
    ReadOnly Property Narrative As String
    ReadOnly Property Debtor As Guid
    ReadOnly Property SourceType As Byte
    ReadOnly Property SourceID As Guid?
    ReadOnly Property CardTransaction As Guid?
    ''' <summary>
    ''' RefundDate and RefundCardTransaction are separately nullable, and the contract does not
    ''' require them to be set together.
    ''' </summary>
    ReadOnly Property RefundDate As Date?
    ReadOnly Property RefundCardTransaction As Guid?
End Interface
''' <summary>
''' The diary contract is the widest here. It holds scheduling, pay, travel and customer-response
''' fields, plus read-only display values from related records such as names and descriptions.
''' </summary>
Public Interface ILKDiaryViewModel
    Inherits ILKBaseViewModel
    Property LKDiaryModel As LKDiaryModel
    ReadOnly Property Owner As Guid
    ReadOnly Property Subject As String
    ReadOnly Property Location As String
    ReadOnly Property SubLocation As String
    ReadOnly Property Description As String
    ReadOnly Property ContactCategory As Integer
    ReadOnly Property ActivityPlanYear As Guid?
    ReadOnly Property AcademicYearTerm As Guid?
    ReadOnly Property AcademicYear As Guid?
    ReadOnly Property SessionNo As Integer
    ''' <summary>
    ''' Duration, PupilDuration, PupilOffset and the allowances are Integers, but TravelDistance and
    ''' the contact-time values are Single, so mixing them in arithmetic widens to Single.
    ''' </summary>
    ReadOnly Property Duration As Integer
    ''' <summary>
    ''' StartDateTime is nullable, so a diary entry may have no start; AllDayEvent is a separate
    ''' Boolean.
    ''' </summary>
    ReadOnly Property StartDateTime As Date?
    ReadOnly Property PupilOffset As Integer
    ReadOnly Property VenueRoom As Guid?
    ReadOnly Property TaskResult As Guid?
    ReadOnly Property DiaryEntryType As String
    ReadOnly Property AllDayEvent As Boolean
    ReadOnly Property Reminder As Boolean
    ''' <summary>
    ''' ReminderMinutesBeforeStart is an Integer that exists even when Reminder is False, so read it
    ''' only after checking Reminder.
    ''' </summary>
    ReadOnly Property ReminderMinutesBeforeStart As Integer
    ReadOnly Property RegisterKey As Guid?
    ReadOnly Property Assessment As Guid?
    ReadOnly Property TeachingGroup As String
    ''' <summary>
    ''' Cost and AdhocPayment are Decimal while TravelDistance is Single. Under Option Strict,
    ''' combining them needs an explicit conversion such as CDec.
    ''' </summary>
    ReadOnly Property Cost As Decimal
    ReadOnly Property PaymentType As String
    ReadOnly Property TeacherContract As Guid?
    ReadOnly Property AdhocPayment As Decimal
    ReadOnly Property TravelDistance As Single
    ReadOnly Property TravelAllowance As Integer
    ReadOnly Property BreakAllowance As Integer
    ReadOnly Property LastNotification As Date?
    ReadOnly Property SchoolID As Guid?
    ReadOnly Property CentreID As Guid?
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property TuitionApplicant As Guid?
    ReadOnly Property GroupMemberID As Guid?
    ReadOnly Property EventDelegate As Guid?
    ReadOnly Property ConsultationEventSession As Guid?
    ReadOnly Property ConsultationEventBooking As Guid?
    ''' <summary>
    ''' MadeUp and MakeUp are independent Booleans, and the contract does not stop both from being
    ''' True.
    ''' </summary>
    ReadOnly Property MadeUp As Boolean
    ReadOnly Property MakeUp As Boolean
    ''' <summary>
    ''' CustomerConfirmed and CustomerDisputed are separate nullable dates, so both may be set.
    ''' CustomerDisputedReason is a string that may be Nothing.
    ''' </summary>
    ReadOnly Property CustomerConfirmed As Date?
    ReadOnly Property CustomerDisputed As Date?
    ReadOnly Property CustomerDisputedReason As String
    ReadOnly Property PayClaimProcessed As Date?
    ReadOnly Property CreditProcessed As Date?
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property ContactName As String
    ReadOnly Property ActivityRateDsc As String
    ReadOnly Property ActivityPlanType As String
    ReadOnly Property PupilDuration As Integer
    ReadOnly Property ContactTimeEquiv As Single
    ''' <summary>
    ''' BandTimeEquivType sits beside the band fields, with one band pupil count as an Integer and
    ''' two band durations as Singles.
    ''' </summary>
    ReadOnly Property BandTimeEquivType As Boolean
    ReadOnly Property ContactTimeBand1Pupils As Integer
    ReadOnly Property ContactTimeBand1Duration As Single
    ReadOnly Property ContactTimeBand2Duration As Single
    ReadOnly Property GroupID As Guid?
    ReadOnly Property EventID As Guid?
    ReadOnly Property SubjectDsc As String
End Interface
Public Interface ILKDisabilityViewModel
    Inherits ILKBaseViewModel
    Property LKDisabilityModel As LKDisabilityModel
    ReadOnly Property DisabilityDsc As String
End Interface
''' <summary>
''' Discount codes hold optional scopes: service type, section, level, audition, exam session and
''' event are each a Guid? that may be missing.
''' </summary>
Public Interface ILKDiscountCodeViewModel
    Inherits ILKBaseViewModel
    Property LKDiscountCodeModel As LKDiscountCodeModel
    ReadOnly Property DiscountCode As String
    ReadOnly Property DiscountCodeDsc As String
    ReadOnly Property DiscountCodeType As String
    ''' <summary>
    ''' DiscountCodeValue is a Single, unlike the Decimal amounts elsewhere. A Single keeps about
    ''' seven significant digits and stores many decimal fractions inexactly, so convert it before
    ''' using it in money arithmetic.
    ''' </summary>
    ReadOnly Property DiscountCodeValue As Single
    ReadOnly Property NoOfUses As Integer
    ''' <summary>
    ''' NoOfUses and NoUsed are separate Integers, and nothing in the contract keeps NoUsed at or
    ''' below NoOfUses.
    ''' </summary>
    ReadOnly Property NoUsed As Integer
    ReadOnly Property Email As String
    ReadOnly Property ServiceType As Guid?
    ReadOnly Property ActivitySection As Guid?
    ReadOnly Property ActivityLevel As Guid?
    ReadOnly Property Audition As Guid?
    ReadOnly Property ExamSession As Guid?
    ReadOnly Property EventID As Guid?
End Interface
Public Interface ILKErrorLogViewModel
    Inherits ILKBaseViewModel
    Property LKErrorLogModel As LKErrorLogModel
    ReadOnly Property ErrorLogDsc As String
    ReadOnly Property Message As String
    ''' <summary>
    ''' The property name StaceTrace is used as declared; callers must spell it this way.
    ''' </summary>
    ReadOnly Property StaceTrace As String
    ReadOnly Property MethodName As String
    ReadOnly Property AdditionalInformation As String
    ''' <summary>
    ''' DateTimeStamp is a non-nullable Date, while the related user identifier is optional.
    ''' FirstName and LastName are display strings beside it.
    ''' </summary>
    ReadOnly Property DateTimeStamp As Date
    ReadOnly Property ZendevioID As Guid?
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
End Interface
Public Interface ILKEthnicGroupViewModel
    Inherits ILKBaseViewModel
    Property LKEthnicGroupModel As LKEthnicGroupModel
    ReadOnly Property EthnicGroupDsc As String
    ''' <summary>
    ''' Position is an Integer and SelfIdentify a Boolean. The gender and genre contracts below use
    ''' the same shape.
    ''' </summary>
    ReadOnly Property Position As Integer
    ReadOnly Property CentralCodes As String
    ReadOnly Property SelfIdentify As Boolean
End Interface
Public Interface ILKEventDelegateExtraViewModel
    Inherits ILKBaseViewModel
    Property LKEventDelegateExtraModel As LKEventDelegateExtraModel
    ReadOnly Property EventExtra As Guid
    ReadOnly Property EventDelegate As Guid
    ReadOnly Property Cost As Decimal
    ''' <summary>
    ''' VATCode is a required Guid here, but ILKEventExtraViewModel declares its VATCode as Guid?,
    ''' so copying an extra's code into a delegate extra must handle Nothing.
    ''' </summary>
    ReadOnly Property VATCode As Guid
    ReadOnly Property Notes As String
End Interface
''' <summary>
''' Event delegates extend the pupil-activity contract, as exam-session applicants do, so both can
''' be handled through that shared type.
''' </summary>
Public Interface ILKEventDelegateViewModel
    Inherits ILKPupilActivityViewModel
    Property LKEventDelegateModel As LKEventDelegateModel
    ReadOnly Property EventID As Guid
    ReadOnly Property LeadDelegateQty As Integer
    ''' <summary>
    ''' DelegateQty and the four typed quantities are independent Integers, and the contract does
    ''' not require the typed counts to add up to DelegateQty.
    ''' </summary>
    ReadOnly Property DelegateQty As Integer
    ReadOnly Property DelegateType1Qty As Integer
    ReadOnly Property DelegateType2Qty As Integer
    ReadOnly Property DelegateType3Qty As Integer
    ReadOnly Property DelegateType4Qty As Integer
    ReadOnly Property Remission As Guid?
    ReadOnly Property Subsidy As Guid?
    ReadOnly Property DiscountDsc As String
    ReadOnly Property Discount As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property Reason As String
    ReadOnly Property Experience As String
    ReadOnly Property EventDsc As String
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property ServiceTypeDsc As String
    ''' <summary>
    ''' ServiceTypeCategory is a Byte, limited to 0 through 255. It and ServiceTypeDsc are display
    ''' values exposed beside the delegate's own fields.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory As Byte
End Interface
Public Interface ILKEventEvidenceViewModel
    Inherits ILKBaseViewModel
    Property LKEventEvidenceModel As LKEventEvidenceModel
    ReadOnly Property EventDelegate As Guid
    ReadOnly Property EventEvidenceDsc As String
    ReadOnly Property MediaType As String
    ReadOnly Property FileExtension As String
    ReadOnly Property LinkURL As String
    ''' <summary>
    ''' DateEvidenceProvided is non-nullable, so every evidence record exposes a date. MediaType,
    ''' FileExtension and LinkURL are strings that may be Nothing.
    ''' </summary>
    ReadOnly Property DateEvidenceProvided As Date
End Interface
Public Interface ILKEventExtraViewModel
    Inherits ILKBaseViewModel
    Property LKEventExtraModel As LKEventExtraModel
    ReadOnly Property EventExtraDsc As String
    ReadOnly Property EventExtraInfo As String
    ReadOnly Property EventID As Guid
    ReadOnly Property EventExtraTags As String
    ReadOnly Property EventExtraFee As Decimal
    ReadOnly Property LedgerCode As Guid
    ''' <summary>
    ''' This VATCode is optional, unlike the required VATCode on events and delegate extras.
    ''' </summary>
    ReadOnly Property VATCode As Guid?
    ''' <summary>
    ''' SelectionGroup, Capacity and Position are Integers with no range fixed by the contract.
    ''' </summary>
    ReadOnly Property SelectionGroup As Integer
    ReadOnly Property Capacity As Integer
    ReadOnly Property Position As Integer
End Interface

''' <summary>
''' The event contract exposes required dates for start, end, open, close and payment. None is
''' nullable, and the contract does not enforce their order.
''' </summary>
Public Interface ILKEventViewModel
    Inherits ILKBaseViewModel
    Property LKEventModel As LKEventModel
    ReadOnly Property EventDsc As String
    ReadOnly Property CentreID As Guid
    ReadOnly Property VenueDsc As String
    ReadOnly Property VenueRoom As Guid?
    ReadOnly Property StartDate As Date
    ReadOnly Property EndDate As Date
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property Frequency As String
    ReadOnly Property FullDsc As String
    ReadOnly Property Audience As String
    ReadOnly Property ActivitySection As Guid?
    ReadOnly Property ActivityLevel As Guid?
    ReadOnly Property EventCode As String
    ReadOnly Property MinimumRequirements As String
    ReadOnly Property Instructions As String
    ''' <summary>
    ''' AgeFrom and AgeTo are Bytes, so each lies in 0 through 255, and the contract does not keep
    ''' AgeFrom at or below AgeTo.
    ''' </summary>
    ReadOnly Property AgeFrom As Byte
    ReadOnly Property AgeTo As Byte
    ReadOnly Property ServiceType As Guid
    ReadOnly Property Cost As Decimal
    ReadOnly Property Deposit As Decimal
    ReadOnly Property LeadDelegateCost As Decimal
    ReadOnly Property AdditionalInformationForm As Guid?
    ''' <summary>
    ''' Capacity and Threshold are Integers, and OverCapacityOption is a Byte. Their relation is not
    ''' fixed by the contract.
    ''' </summary>
    ReadOnly Property Capacity As Integer
    ReadOnly Property Threshold As Integer
    ReadOnly Property OverCapacityOption As Byte
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property EventStatus As String
    ReadOnly Property ActivityCancelReason As Guid?
    ReadOnly Property CreatedBy As Guid?
    ReadOnly Property ApprovedBy As Guid?
    ReadOnly Property VATCode As Guid
    ReadOnly Property ApplicantsRequireApproval As Boolean
    ''' <summary>
    ''' EvidenceRequired is an Integer, not a Boolean, so it can hold more than two values.
    ''' </summary>
    ReadOnly Property EvidenceRequired As Integer
    ReadOnly Property EvidenceDsc As String
    ReadOnly Property PrimaryTeacherID As Guid?
    ReadOnly Property OpenDate As Date
    ReadOnly Property CloseDate As Date
    ReadOnly Property OfferInstallments As Boolean
    ReadOnly Property PaymentDueBy As Date
    ReadOnly Property RequestExperience As Boolean
    ReadOnly Property RequestReason As Boolean
    ''' <summary>
    ''' ImageExists is a Boolean flag; the image itself is not exposed by this contract.
    ''' </summary>
    ReadOnly Property ImageExists As Boolean
    ReadOnly Property ReportDiscipline As Guid?
    ReadOnly Property ExperienceQuestion As String
    ReadOnly Property ReasonQuestion As String
    ReadOnly Property Tags As String
End Interface
Public Interface ILKExamBoardCentreViewModel
    Inherits ILKBaseViewModel
    Property LKExamBoardCentreModel As LKExamBoardCentreModel
    ReadOnly Property ExamBoardCentreDsc As String
    ''' <summary>
    ''' Exam-board centres and grades each carry a required ExamBoard Guid plus a description.
    ''' </summary>
    ReadOnly Property ExamBoard As Guid
End Interface
Public Interface ILKExamBoardGradeViewModel
    Inherits ILKBaseViewModel
    Property LKExamBoardGradeModel As LKExamBoardGradeModel
    ReadOnly Property ExamBoardGradeDsc As String
    ReadOnly Property ExamBoard As Guid
End Interface
Public Interface ILKExamBoardSubjectViewModel
    Inherits ILKBaseViewModel
    Property LKExamBoardSubjectModel As LKExamBoardSubjectModel
    ReadOnly Property ExamBoard As Guid
    ReadOnly Property Subject As Guid
End Interface
Public Interface ILKExamBoardViewModel
    Inherits ILKBaseViewModel
    Property LKExamBoardModel As LKExamBoardModel
    ReadOnly Property ExamBoardName As String
    ''' <summary>
    ''' GradeCnt is an Integer exposed beside the board name.
    ''' </summary>
    ReadOnly Property GradeCnt As Integer
End Interface
Public Interface ILKExamRecordViewModel
    Inherits ILKBaseViewModel
    Property LKExamRecordModel As LKExamRecordModel
    ''' <summary>
    ''' PupilID, ExamCode and DatePassed are always present, while the session, board, grade,
    ''' subject, teacher and activity links are all optional.
    ''' </summary>
    ReadOnly Property PupilID As Guid
    ReadOnly Property ExamCode As String
    ReadOnly Property DatePassed As Date
    ReadOnly Property TuitionApplicant As Guid?
    ReadOnly Property GroupMemberID As Guid?
    ReadOnly Property ExamSessionApplicant As Guid?
    ReadOnly Property ExamBoard As Guid?
    ReadOnly Property ExamBoardGrade As Guid?
    ReadOnly Property ExamBoardSubject As Guid?
    ReadOnly Property LevelAchieved As String
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property Activity As Guid?
    ReadOnly Property Subject As Guid?
    ReadOnly Property Notes As String
End Interface
''' <summary>
''' The applicant contract extends the pupil-activity contract and adds exam-specific fields with
''' display values such as ExamSessionDsc.
''' </summary>
Public Interface ILKExamSessionApplicantViewModel
    Inherits ILKPupilActivityViewModel
    Property LKExamSessionApplicantModel As LKExamSessionApplicantModel
    ReadOnly Property ExamSession As Guid
    ReadOnly Property AdditionalInformationXML As String
    ''' <summary>
    ''' ExamTime and ExamCentre are optional, and UnavailableDates is a String rather than a typed
    ''' date list.
    ''' </summary>
    ReadOnly Property ExamTime As Date?
    ReadOnly Property ExamCentre As Guid?
    ReadOnly Property UnavailableDates As String
    ReadOnly Property TeacherGivenPermission As Boolean
    ReadOnly Property ApplicantsTeacherName As String
    ReadOnly Property ApplicantsTeacherEmail As String
    ReadOnly Property PrerequisiteResult As Boolean
    ''' <summary>
    ''' PrerequisiteDate is a String, not a Date, so code needing a date must parse it and handle
    ''' text that does not parse.
    ''' </summary>
    ReadOnly Property PrerequisiteDate As String
    ReadOnly Property Subject As Guid?
    ReadOnly Property Notes As String
    ''' <summary>
    ''' ExamSessionGrade is required while Subject is optional. Accompanist and certificate each
    ''' pair a Boolean with a Decimal cost.
    ''' </summary>
    ReadOnly Property ExamSessionGrade As Guid
    ReadOnly Property AccompanistRequired As Boolean
    ReadOnly Property AccompanistCost As Decimal
    ReadOnly Property CertificateRequired As Boolean
    ReadOnly Property CertificateCost As Decimal
    ReadOnly Property Tags As String
    ReadOnly Property Remission As Guid?
    ReadOnly Property Subsidy As Guid?
    ReadOnly Property DiscountDsc As String
    ReadOnly Property Discount As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property ExamSessionDsc As String
    ReadOnly Property ServiceTypeDsc As String
    ReadOnly Property ServiceTypeCategory As Byte
    ReadOnly Property AcademicYear As Guid
End Interface
Public Interface ILKExamSessionGradeViewModel
    Inherits ILKBaseViewModel
    Property LKExamSessionGradeModel As LKExamSessionGradeModel
    ReadOnly Property ExamSession As Guid
    ReadOnly Property ExamBoardGrade As Guid
    ReadOnly Property Cost As Decimal
    ''' <summary>
    ''' AccompanistCost is a non-nullable Decimal that exists even when OfferAccompanist is False.
    ''' </summary>
    ReadOnly Property OfferAccompanist As Boolean
    ReadOnly Property AccompanistCost As Decimal
    ReadOnly Property ExamBoardGradeDsc As String
    ReadOnly Property ExamBoardName As String
End Interface
Public Interface ILKExamSessionSubjectViewModel
    Inherits ILKBaseViewModel
    Property LKExamSessionSubjectModel As LKExamSessionSubjectModel
    ReadOnly Property ExamSession As Guid
    ReadOnly Property Subject As Guid
End Interface
Public Interface ILKExamSessionTimeSlotViewModel
    Inherits ILKBaseViewModel
    Property LKExamSessionTimeSlotModel As LKExamSessionTimeSlotModel
    ReadOnly Property ExamSession As Guid
    ReadOnly Property SlotTime As Date
    ''' <summary>
    ''' AvailableSpaces and AllocatedSpaces are Bytes, limited to 0 through 255. For example, 200
    ''' and 60 each fit, but their total of 260 does not, so widen to Integer before adding or
    ''' subtracting them.
    ''' </summary>
    ReadOnly Property AvailableSpaces As Byte
    ReadOnly Property AllocatedSpaces As Byte
    ReadOnly Property Duration As Integer
    ReadOnly Property ExamSessionApplicant As Guid?
End Interface
Public Interface ILKExamSessionViewModel
    Inherits ILKBaseViewModel
    Property LKExamSessionModel As LKExamSessionModel
    ReadOnly Property ExamSessionDsc As String
    ReadOnly Property ExamSessionCode As String
    ReadOnly Property ServiceType As Guid
    ReadOnly Property StartDate As Date
    ReadOnly Property EndDate As Date
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property FullDsc As String
    ReadOnly Property Audience As String
    ReadOnly Property ActivitySection As Guid?
    ReadOnly Property ActivityLevel As Guid?
    ReadOnly Property MinimumRequirements As String
    ReadOnly Property Instructions As String
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property ExamSessionStatus As String
    ReadOnly Property ExamBoard As Guid
    ReadOnly Property VATCode As Guid
    ReadOnly Property AdditionalInformationForm As Guid?
    ReadOnly Property OpenDate As Date
    ReadOnly Property CloseDate As Date
    ''' <summary>
    ''' Each Request flag is a separate Boolean. PrerequisiteQuestion and RequestTeacherText are
    ''' strings present whether or not their flags are set.
    ''' </summary>
    ReadOnly Property RequestSubject As Boolean
    ReadOnly Property RequestGrade As Boolean
    ReadOnly Property RequestTimeSlot As Boolean
    ReadOnly Property RequestUnavailableDates As Boolean
    ReadOnly Property RequestTeacherPermission As Boolean
    ReadOnly Property RequestPrerequisite As Boolean
    ReadOnly Property PrerequisiteQuestion As String
    ReadOnly Property RequestPrerequisiteDate As Boolean
    ReadOnly Property ImageExists As Boolean
    ReadOnly Property Tags As String
    ReadOnly Property RequestTeacherText As String
    ''' <summary>
    ''' CertificateCost exists even when CertificateOffered is False, matching the shape used on
    ''' applicants.
    ''' </summary>
    ReadOnly Property CertificateOffered As Boolean
    ReadOnly Property CertificateCost As Decimal
End Interface
Public Interface ILKExportViewModel
    Inherits ILKBaseViewModel
    Property LKExportModel As LKExportModel
    ReadOnly Property ExportDsc As String
    ReadOnly Property QueryID As Guid
    ''' <summary>
    ''' ExportType is an Integer, and ExportDefinition and ExportFileName are strings whose content
    ''' the contract does not type.
    ''' </summary>
    ReadOnly Property ExportType As Integer
    ReadOnly Property ExportDefinition As String
    ReadOnly Property ExportFileName As String
End Interface
Public Interface ILKFacultyViewModel
    Inherits ILKBaseViewModel
    Property LKFacultyModel As LKFacultyModel
    ReadOnly Property FacultyDsc As String
    ''' <summary>
    ''' Manager is optional, so a faculty may have no manager.
    ''' </summary>
    ReadOnly Property Manager As Guid?
End Interface
Public Interface ILKFundingViewModel
    Inherits ILKBaseViewModel
    Property LKFundingModel As LKFundingModel
    ''' <summary>
    ''' The funding contract adds only a description string to the base members.
    ''' </summary>
    ReadOnly Property FundingDsc As String
End Interface

Public Interface ILKGenderViewModel
    Inherits ILKBaseViewModel
    Property LKGenderModel As LKGenderModel
    ReadOnly Property GenderDsc As String
    ReadOnly Property SelfIdentify As Boolean
    ''' <summary>
    ''' Pronoun is a string that may be Nothing, beside the same SelfIdentify flag used by ethnic
    ''' groups.
    ''' </summary>
    ReadOnly Property Pronoun As String
End Interface
Public Interface ILKGenreViewModel
    Inherits ILKBaseViewModel
    Property LKGenreModel As LKGenreModel
    ReadOnly Property GenreDsc As String
    ''' <summary>
    ''' Position is an Integer with no range fixed by the contract.
    ''' </summary>
    ReadOnly Property Position As Integer
End Interface
Public Interface ILKGroupEquipmentOrderViewModel
    Inherits ILKBaseViewModel
    Property LKGroupEquipmentOrderModel As LKGroupEquipmentOrderModel
    ReadOnly Property GroupMemberID As Guid
    ReadOnly Property GroupEquipment As Guid
    ReadOnly Property OrderDate As Date
    ''' <summary>
    ''' Size is a free string and Qty an Integer. GoodsValue is a Decimal.
    ''' </summary>
    ReadOnly Property Size As String
    ReadOnly Property Qty As Integer
    ReadOnly Property GoodsValue As Decimal
    ReadOnly Property VATCode As Guid
    ''' <summary>
    ''' InvoiceTransID is optional, so an order may have no invoice identifier yet.
    ''' </summary>
    ReadOnly Property InvoiceTransID As Guid?
End Interface

Public Interface ILKGroupEquipmentViewModel
    Inherits ILKBaseViewModel
    Property LKGroupEquipmentModel As LKGroupEquipmentModel
    ReadOnly Property GroupEquipmentDsc As String
    ReadOnly Property GroupID As Guid
    ''' <summary>
    ''' SizeRequired and Mandatory are independent Booleans. SizeExample is a string present even
    ''' when SizeRequired is False.
    ''' </summary>
    ReadOnly Property SizeRequired As Boolean
    ReadOnly Property SizeExample As String
    ReadOnly Property Mandatory As Boolean
    ReadOnly Property Cost As Decimal
End Interface
''' <summary>
''' Group evidence has the same shape as event evidence, but it is keyed by GroupMemberID instead of
''' EventDelegate. DateEvidenceProvided is again non-nullable.
''' </summary>
Public Interface ILKGroupEvidenceViewModel
    Inherits ILKBaseViewModel
    Property LKGroupEvidenceModel As LKGroupEvidenceModel
    ReadOnly Property GroupMemberID As Guid
    ReadOnly Property GroupEvidenceDsc As String
    ReadOnly Property MediaType As String
    ReadOnly Property FileExtension As String
    ReadOnly Property LinkURL As String
    ReadOnly Property DateEvidenceProvided As Date
End Interface
