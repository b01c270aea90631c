Public Class XperiosEnums

	''' <summary>
	''' No member is 0, so an unassigned UserTypeEnum variable holds a value that matches no member;
	''' 3 is also unused.
	''' </summary>
	Public Enum UserTypeEnum
		Admin = 1
		Teacher = 2
		Parent = 4
		Pupil = 5
	End Enum

	Public Enum ScheduleOwnerTypeEnum
		School = 0
		Centre = 1
		Teacher = 2
		Pupil = 3
		Debtor = 4
		Group = 5
		[Event] = 6
		' The activity plan screens' names: a contact owns a teacher's schedule; the other owners they
		' test for are given no schedule by this program, each has a number of its own.
		Contact = Teacher
		' A school's class schedule is the school's, a parent's is the debtor's, a venue is a centre.
		SchoolClass = School
		Parent = Debtor
		Venue = Centre
		Undefined = 100
		Room = 101
		Other = 102
		Resource = 103
		TuitionLesson = 104
		TrainingSession = 105
		' The contact card's names: a guardian's schedule is the debtor's; a user is given no schedule, with a number of its own.
		Guardian = Debtor
		User = 106
	End Enum

	Public Enum TransTypeEnum As Integer
		None = 0

		' Debtor Ledger
		DebtorLedgerInvoice = 110
		DebtorLedgerInvoiceLine = 115
		DebtorLedgerCredit = 120
		DebtorLedgerDebit = 125
		DebtorLedgerReceipt = 520
		DebtorLedgerRefund = 560
		DebtorLedgerRefundLine = 565
		DebtorLedgerJournal = 810

		' The post transaction dialog's names: an adjustment is a ledger journal; a direct invoice
		' raised from the activity cost is a dialog mode of its own and no stored ledger code.
		Invoice = DebtorLedgerInvoice
		Refund = DebtorLedgerRefund
		Adjustment = DebtorLedgerJournal
		' The withdrawal's spelling of a debit adjustment (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync).
		Debit = DebtorLedgerDebit
		DirectInvoiceFromActivityCost = 111
		' The refund approval task's spelling of an invoice.
		TRANSTYPE_INVOICE = DebtorLedgerInvoice
		' The contact ledger's spellings: an invoice, a receipt and an adjustment (a ledger journal).
		TransInvoice = DebtorLedgerInvoice
		ledgTrans_Receipt = DebtorLedgerReceipt
		ledgTrans_Adjust = DebtorLedgerJournal
		' A receipt taken on a credit card authority: a way of posting a receipt, no stored ledger code.
		ttCreditCardAuthority = 521
	End Enum

	''' <summary>
	''' None is 0, the value an unset field of this type holds.
	''' </summary>
	Public Enum SourceTypeEnum

		None = 0
		TuitionCharge = 1
		GroupMembership = 2
		HireCharge = 3
		SchoolContract = 4
		AuditionMember = 11
		EventDelegate = 12
		StudyMembership = 13
		ExamSessionApplicant = 15
		GroupMembershipExtra = 16
		EventExtra = 17
		ExamSessionAccompanist = 18

	End Enum
	Public Enum CalculationStageEnum
		Cost = 0
		Subsidy = 1
		MultiActivity = 2
		Sibling = 3
		Remission = 4
		Bursary1 = 5
		Bursary2 = 6
		DiscountCode = 7
		Discount = 8
		Goods = 9
		' The view models name the stages by what is worked out at them (forSubsidyValue) or by the
		' running amount they are applied to in the first order (CostPlusDiscount); both stand for the same stage.
		forDiscountCode = DiscountCode
		CostOnly = DiscountCode
		forSubsidyValue = Subsidy
		CostPlusDiscount = Subsidy
		forSiblingDiscountValue = Sibling
		SiblingDiscount = Sibling
		CostPlusDiscLessSubsidy = Sibling
		forMultiDiscountValue = MultiActivity
		MultiDiscount = MultiActivity
		AfterSibling = MultiActivity
		CostPlusDiscLessSubsSiblDisc = MultiActivity
		forRemissionValue = Remission
		CostPlusDiscLessSubsSiblDiscLessMultiDisc = Remission
		forBursary1 = Bursary1
		CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemission = Bursary1
		forBursary2 = Bursary2
		CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1Amt = Bursary2
		forDiscount = Discount
		CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2Amt = Discount
		forGoods = Goods
		VAT = Goods
		CostPlusDiscLessSubsSiblDiscLessMultiDiscLessRemissionLessBursary1AmtLessBursary2AmtLessDiscount = Goods

	End Enum

	Public Enum QnADocumentTypeEnum
		QnADocument = 1
		QnASetofAnswers = 2
	End Enum

	Public Enum QnASourceStateEnum
		Add = 0
		Delete = 1

	End Enum


	''' <summary>
	''' Every member after Contact is a single bit, so members can be combined with Or; Contact is 0
	''' and cannot be detected with And.
	''' </summary>
	Public Enum ContactCategoryEnum As Integer
		ContactCategoryContact = 0
		ContactCategoryUser = 1
		ContactCategoryDebtor = 2
		ContactCategoryCreditor = 4
		ContactCategorySchool = 8
		ContactCategoryCentre = 16
		ContactCategoryTeacher = 32
		ContactCategoryBooker = 64
		ContactCategoryProspect = 128
		ContactCategoryPupil = 512
		ContactCategoryXperiosUser = 8192
		ContactCategoryRepairer = 16384
		ContactCategoryXperiosCustomer = 32768
		' The view models name the categories without the prefix, as ContactModel.ContactCategoryEnum does
		' (ParentGuardian and XperiosTeacher take its values).
		None = ContactCategoryContact
		Undefined = ContactCategoryContact
		User = ContactCategoryUser
		Debtor = ContactCategoryDebtor
		Creditor = ContactCategoryCreditor
		Crediror = ContactCategoryCreditor
		School = ContactCategorySchool
		Centre = ContactCategoryCentre
		Teacher = ContactCategoryTeacher
		Staff = ContactCategoryTeacher
		Booker = ContactCategoryBooker
		Prospect = ContactCategoryProspect
		ParentGuardian = 256
		Pupil = ContactCategoryPupil
		' The diary's own owner categories (DiaryViewModel): a group's session, a pupil's place in a
		' group session, and the teacher entries under a pupil's or a contact's session.
		Group = 65536
		PupilGroup = 131072
		PupilTeacher = 262144
		ContactTeacher = 524288
		XperiosTeacher = 1024
		XperiosUser = ContactCategoryXperiosUser
		Repairer = ContactCategoryRepairer
		XperiosCustomer = ContactCategoryXperiosCustomer
		Customer = ContactCategoryXperiosCustomer
		' The school and prospectus item screens' names: a school is a place that takes tuition, a
		' venue is a centre.
		Place = ContactCategorySchool
		Tuition = ContactCategorySchool
		Venue = ContactCategoryCentre
		' The plan year's diary names for a school's or centre's own session entries (their Owner is
		' the school or centre).
		SchoolClosed = ContactCategorySchool
		CentreClosed = ContactCategoryCentre
	End Enum
End Class
