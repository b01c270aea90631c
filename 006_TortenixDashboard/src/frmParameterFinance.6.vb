' Copies the finance parameter settings from the form's controls into the m_tblParameterFinance
' record when UpdateData runs. Settings are grouped by area (letters, invoicing, school, centre,
' group, general, subscription, funding, direct debit), and each group reads its check boxes,
' radio buttons, numeric boxes and combos in turn. Radio groups become single-letter or
' small-number codes, and tiered discount boxes are copied only for the value and percentage
' modes. The order matters in one place: the overall-highest-charge block runs after the school,
' centre and group charge blocks and overrides what they wrote. The funding sources also depend on
' ParameterEducation's UseFunding flag, read through Common.ConnectionKey.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.DataProxy
Imports ParameterEducation
Imports ParameterFinance
Imports Tortenix.DataProxy.Account
Partial Public Class frmParameterFinance
	Inherits frmSingleBase

#Region "Data Transfer"

	''' <summary>
	''' Performs no validation of its own. It copies each control into the record, converting where
	''' needed. For a radio group where none of the listed buttons is checked, the matching field
	''' keeps its earlier value. A few fields are written twice, and the later write uses the same
	''' control, so the stored value is the same.
	''' </summary>
	Public Overrides Sub UpdateData()
		' When the box is unchecked the discount is stored as 0 whatever the text box holds, so an
		' unchecked box and a checked box with 0 give the same record value.
		If chkLateStartDiscount.Checked = True Then
			' GetNumericValue turns the text into a number, and CType narrows it to Single, which
			' keeps about seven significant digits.
			m_tblParameterFinance.LateStartDiscount = CType(Me.GetNumericValue(txtTermPercentage.Text), Single)
		Else
			m_tblParameterFinance.LateStartDiscount = 0
		End If

		' Same pattern as the late start discount: the percentage text is used only while the
		' check box is ticked, otherwise 0 is stored.
		If chkEarlyFinishDiscount.Checked = True Then
			m_tblParameterFinance.EarlyFinishDiscount = CType(Me.GetNumericValue(txtEarlyFinishPercentage.Text), Single)
		Else
			m_tblParameterFinance.EarlyFinishDiscount = 0
		End If

		' Plain check box flags are copied straight from Checked, with no dependence on other
		' controls.
		m_tblParameterFinance.ManualDebtorAccountNo = chkManualDebtorAccountNo.Checked

		m_tblParameterFinance.IncVenueOnParentInvoice = chkIncludeVenueOnInvoice.Checked

		m_tblParameterFinance.UseSubjectOnParentInvoice = chkUseSubjectOnParentInvoice.Checked

		m_tblParameterFinance.HideLookedAfterChildNamesOnInvoices = chkHideLookedAfterChildNamesOnInvoices.Checked

		' Sibling discount codes are N, V and P. Under N the five sibling amounts are not written,
		' so they keep whatever was stored before. The school, centre and group charge blocks
		' below behave differently: their non-tiered modes zero the amounts.
		If rbNoDiscount.Checked Then
			m_tblParameterFinance.SiblingDiscountType = "N"
		ElseIf rbDiscountAmount.Checked Then
			m_tblParameterFinance.SiblingDiscountType = "V"
			' V and P read the same five text boxes, and the fifth goes to SiblingXDiscount.
			' Whether a number is an amount or a percentage is carried only by the type letter.
			' For example, 10 in the first box is stored as 10 under both V and P.
			m_tblParameterFinance.Sibling1Discount = CType(Me.GetNumericValue(txtFirstDiscount.Text), Single)
			m_tblParameterFinance.Sibling2Discount = CType(Me.GetNumericValue(txtSecondDiscount.Text), Single)
			m_tblParameterFinance.Sibling3Discount = CType(Me.GetNumericValue(txtThirdDiscount.Text), Single)
			m_tblParameterFinance.Sibling4Discount = CType(Me.GetNumericValue(txtFourthDiscount.Text), Single)
			m_tblParameterFinance.SiblingXDiscount = CType(Me.GetNumericValue(txtFifthDiscount.Text), Single)

		ElseIf rbDiscountPercentage.Checked Then
			m_tblParameterFinance.SiblingDiscountType = "P"
			m_tblParameterFinance.Sibling1Discount = CType(Me.GetNumericValue(txtFirstDiscount.Text), Single)
			m_tblParameterFinance.Sibling2Discount = CType(Me.GetNumericValue(txtSecondDiscount.Text), Single)
			m_tblParameterFinance.Sibling3Discount = CType(Me.GetNumericValue(txtThirdDiscount.Text), Single)
			m_tblParameterFinance.Sibling4Discount = CType(Me.GetNumericValue(txtFourthDiscount.Text), Single)
			m_tblParameterFinance.SiblingXDiscount = CType(Me.GetNumericValue(txtFifthDiscount.Text), Single)
		End If

		m_tblParameterFinance.SiblingDiscountApplyIfMultiActivityDiscount = chkSiblingDiscountApplyIfMultiActivityDiscount.Checked

		m_tblParameterFinance.UseFundingShortDsc = chkFundingShortDsc.Checked

		m_tblParameterFinance.UseActivityRasteShortDsc = chkChargeShortDsc.Checked

		m_tblParameterFinance.UseExternalDebt = chkUseExternalDebt.Checked

		' DirectInvoiceTitle is written again further down from the same text box. The later write
		' wins, but the value is identical.
		m_tblParameterFinance.DirectInvoiceTitle = txtDirectInvoiceTitle.Text

		'School Invoice Title
		m_tblParameterFinance.SchoolInvoiceTitle = txtSchoolInvoiceTitle.Text

		'Admin Letters Settings
		'Parent Letters
		m_tblParameterFinance.DebtLetterCount = CType(nudNoOfLetters.Value, Int16)
		' CType to Int16 rounds a fractional value to the nearest whole number, with ties going to
		' even (2.5 becomes 2). It throws OverflowException outside -32768 to 32767.
		m_tblParameterFinance.DebtLetter1Days = CType(nudDaysBeforeLetter1.Value, Int16)
		m_tblParameterFinance.DebtLetter2Days = CType(nudDaysBeforeLetter2.Value, Int16)
		m_tblParameterFinance.DebtLetter3Days = CType(nudDaysBeforeLetter3.Value, Int16)
		m_tblParameterFinance.DebtLetter4Days = CType(nudDaysBeforeLetter4.Value, Int16)
		' The minimum values for issuing and progressing parent debt letters come straight from
		' the currency controls' Value, with no conversion.
		m_tblParameterFinance.Minlettervalue = curIssueValue.Value
		m_tblParameterFinance.Minletterprogressvalue = curChaseValue.Value

		'School Letters
		m_tblParameterFinance.SchoolDebtLetterCount = nudSchoolNoOfLetters.Text
		' The school letter counts and days are assigned from the controls' Text rather than
		' Value. Any conversion to the field's type therefore happens implicitly at run time,
		' unlike the explicit Int16 casts used for the parent letters above.
		m_tblParameterFinance.SchoolDebtLetter1Days = nudSchoolDaysBeforeLetter1.Text
		m_tblParameterFinance.SchoolDebtLetter2Days = nudSchoolDaysBeforeLetter2.Text
		m_tblParameterFinance.SchoolDebtLetter3Days = nudSchoolDaysBeforeLetter3.Text
		m_tblParameterFinance.SchoolDebtLetter4Days = nudSchoolDaysBeforeLetter4.Text
		' The school issue and chase thresholds are taken from Value, like the parent thresholds.
		m_tblParameterFinance.SchoolMinLetterValue = txtSchoolIssueValue.Value
		m_tblParameterFinance.SchoolMinLetterProgressValue = txtSchoolChaseValue.Value


		' This flag is stored independently here. Nothing in this method ties it to the remission
		' or subsidy settings written elsewhere.
		m_tblParameterFinance.CalculateRemissionBeforeSubsidy = chkCalculateRemissionBeforeSubsidy.Checked

		'Email Settings
		'Teacher Letters
		If ckbSendListDebtsTeachers.Checked = True Then
			m_tblParameterFinance.TeacherDebtLetters = True
		ElseIf ckbSendListDebtsTeachers.Checked = False Then
			m_tblParameterFinance.TeacherDebtLetters = False
		End If

		'School Letters
		If ckbSendListDebtsSchools.Checked = True Then
			' Same pattern as the teacher letters: SchoolDebtLetters ends up equal to the check
			' box state.
			m_tblParameterFinance.SchoolDebtLetters = True
		ElseIf ckbSendListDebtsSchools.Checked = False Then
			m_tblParameterFinance.SchoolDebtLetters = False
		End If
		m_tblParameterFinance.IncludeFullRemissionPupilsInLetters = chkIncludeFullRemissionPupilsInLetters.Checked


		' Converted to Int16 with the same rounding and overflow rules as the debt letter days.
		m_tblParameterFinance.TeacherSchoolLetterNo = CType(nudTeacherSchoolLetterNo.Value, Int16)

		'Education
		'Billing Tab Across all Activity areas
		'Invoicing
		m_tblParameterFinance.DirectInvoiceTitle = txtDirectInvoiceTitle.Text
		'Enrollment Fee
		m_tblParameterFinance.GroupEnrolmentFee = curGroupEnrolmentFee.Value
		' The enrolment fee amounts and their invoice texts for each area are written here,
		' separately from the fee-type radio groups further down. An amount is stored even when
		' its area's type is set to no fee.
		m_tblParameterFinance.SchoolEnrolmentFee = curSchoolEnrolmentFee.Value
		m_tblParameterFinance.CentreEnrolmentFee = curCentreEnrolmentFee.Value
		m_tblParameterFinance.GroupEnrolmentText = txtGroupEnrolmentText.Text
		m_tblParameterFinance.SchoolEnrolmentText = txtSchoolEnrolmentText.Text
		m_tblParameterFinance.CentreEnrolmentText = txtCentreEnrolmentText.Text
		' Invoicing feature switches are copied one-for-one from their check boxes.
		m_tblParameterFinance.UseCreditReasons = chkUseCreditReasons.Checked
		m_tblParameterFinance.UseInvoiceSets = chkUseInvoiceSets.Checked
		m_tblParameterFinance.UseTuitionCredit = chkTuitionCredit.Checked
		m_tblParameterFinance.UseDetailedAllocation = chkDetailedAllocation.Checked
		m_tblParameterFinance.UseActivityRateRules = chkUseActivityRateRules.Checked
		m_tblParameterFinance.UseActivityRateLedgerCode = chkUseActivityRateLedgerCode.Checked

		'VAT Code
		m_tblParameterFinance.VATCode = cbxVATCode.Value

		'School Tab
		'Default Debtor Account No
		m_tblParameterFinance.DefaultDebtorAccountNo = txtDebtorAccountNo.Text


		'School Enrolment Fee
		If rbSchoolNoEnrolmentFee.Checked = True Then
			' School fee type codes: rbSchoolNoEnrolmentFee gives 0,
			' rbSchoolEnrollmentForFirstTermOnly gives 1, and
			' rbSchoolEnrolmentFeeFirstTermOfFirstLesson gives 2. The centre, group and
			' subscription blocks reuse the 0/1/2 scheme.
			m_tblParameterFinance.SchoolEnrolmentFeeType = CType(0, Int16)
		ElseIf rbSchoolEnrollmentForFirstTermOnly.Checked = True Then
			m_tblParameterFinance.SchoolEnrolmentFeeType = CType(1, Int16)
		ElseIf rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Checked = True Then
			m_tblParameterFinance.SchoolEnrolmentFeeType = CType(2, Int16)
		End If

		'School Enrolment Remission
		If rbSNoApplyRemission.Checked = True Then
			' Remission codes are stored as Byte 0, 1 or 2, while the fee type codes above are
			' Int16. If none of the three buttons is checked, the field is left unchanged.
			m_tblParameterFinance.SchoolEnrolmentRemission = CType(0, Byte)
		ElseIf rbSApplyRemission.Checked = True Then
			m_tblParameterFinance.SchoolEnrolmentRemission = CType(1, Byte)
		ElseIf rbSZeroEnrolment.Checked = True Then
			m_tblParameterFinance.SchoolEnrolmentRemission = CType(2, Byte)
		End If

		'School Charge
		If rbSChargeEachLesson.Checked = True Then
			' The L and H modes zero all five school discounts, so a non-tiered mode never keeps
			' tier values from an earlier save.
			m_tblParameterFinance.SchoolCharge = "L"
			m_tblParameterFinance.School1Discount = 0
			m_tblParameterFinance.School2Discount = 0
			m_tblParameterFinance.School3Discount = 0
			m_tblParameterFinance.School4Discount = 0
			m_tblParameterFinance.SchoolXDiscount = 0
		ElseIf rbSSingleHighestCharge.Checked = True Then
			m_tblParameterFinance.SchoolCharge = "H"
			m_tblParameterFinance.School1Discount = 0
			m_tblParameterFinance.School2Discount = 0
			m_tblParameterFinance.School3Discount = 0
			m_tblParameterFinance.School4Discount = 0
			m_tblParameterFinance.SchoolXDiscount = 0
		ElseIf rbSMutiValue.Checked = True Then
			m_tblParameterFinance.SchoolCharge = "V"
			' In V and P the five text boxes map to School1 to School4 and SchoolX. For example,
			' boxes holding 0, 5, 10, 15 and 20 under P store School1Discount 0 through
			' School4Discount 15 and SchoolXDiscount 20.
			m_tblParameterFinance.School1Discount = CType(Me.GetNumericValue(txtSchool1Discount.Text), Single)
			m_tblParameterFinance.School2Discount = CType(Me.GetNumericValue(txtSchool2Discount.Text), Single)
			m_tblParameterFinance.School3Discount = CType(Me.GetNumericValue(txtSchool3Discount.Text), Single)
			m_tblParameterFinance.School4Discount = CType(Me.GetNumericValue(txtSchool4Discount.Text), Single)
			m_tblParameterFinance.SchoolXDiscount = CType(Me.GetNumericValue(txtSchool5Discount.Text), Single)
		ElseIf rbSMutiPercentage.Checked = True Then
			m_tblParameterFinance.SchoolCharge = "P"
			m_tblParameterFinance.School1Discount = CType(Me.GetNumericValue(txtSchool1Discount.Text), Single)
			m_tblParameterFinance.School2Discount = CType(Me.GetNumericValue(txtSchool2Discount.Text), Single)
			m_tblParameterFinance.School3Discount = CType(Me.GetNumericValue(txtSchool3Discount.Text), Single)
			m_tblParameterFinance.School4Discount = CType(Me.GetNumericValue(txtSchool4Discount.Text), Single)
			m_tblParameterFinance.SchoolXDiscount = CType(Me.GetNumericValue(txtSchool5Discount.Text), Single)
		End If

		'Centre Enrolment Fee
		If rbMCNoEnrolmentFee.Checked = True Then
			' Centre fee type uses the same 0/1/2 codes as the school block.
			m_tblParameterFinance.CentreEnrolmentFeeType = CType(0, Int16)
		ElseIf rbMCEnrolmentFeeForFirstTermOnly.Checked = True Then
			m_tblParameterFinance.CentreEnrolmentFeeType = CType(1, Int16)
		ElseIf rbMCEnrolmentFeeForFirstTermLesson.Checked = True Then
			m_tblParameterFinance.CentreEnrolmentFeeType = CType(2, Int16)
		End If

		'Centre/Music Centre Enrolment Remission
		If rbMCDoNotApplyRemission.Checked = True Then
			' Centre remission uses the same 0/1/2 Byte codes as the school remission.
			m_tblParameterFinance.CentreEnrolmentRemission = CType(0, Byte)
		ElseIf rbMCApplyRemission.Checked = True Then
			m_tblParameterFinance.CentreEnrolmentRemission = CType(1, Byte)
		ElseIf rbMCZeroEnrolment.Checked = True Then
			m_tblParameterFinance.CentreEnrolmentRemission = CType(2, Byte)
		End If

		'Centre/Music charge
		If rbMCChargeForEachLesson.Checked = True Then
			' The centre charge has the school's L, H, V and P plus an extra S mode. Every mode
			' except V and P zeroes the five centre discounts.
			m_tblParameterFinance.CentreCharge = "L"
			m_tblParameterFinance.Centre1Discount = 0
			m_tblParameterFinance.Centre2Discount = 0
			m_tblParameterFinance.Centre3Discount = 0
			m_tblParameterFinance.Centre4Discount = 0
			m_tblParameterFinance.CentreXDiscount = 0
		ElseIf rbMCSingleHighestCharge.Checked = True Then
			m_tblParameterFinance.CentreCharge = "H"
			m_tblParameterFinance.Centre1Discount = 0
			m_tblParameterFinance.Centre2Discount = 0
			m_tblParameterFinance.Centre3Discount = 0
			m_tblParameterFinance.Centre4Discount = 0
			m_tblParameterFinance.CentreXDiscount = 0
		ElseIf rbMCFreeIfPayingForSchool.Checked = True Then
			' S is one of the non-tiered modes, so its discounts are cleared like those of L and
			' H.
			m_tblParameterFinance.CentreCharge = "S"
			m_tblParameterFinance.Centre1Discount = 0
			m_tblParameterFinance.Centre2Discount = 0
			m_tblParameterFinance.Centre3Discount = 0
			m_tblParameterFinance.Centre4Discount = 0
			m_tblParameterFinance.CentreXDiscount = 0
		ElseIf rbMCMutiValue.Checked = True Then
			m_tblParameterFinance.CentreCharge = "V"
			' The tiered centre modes read txtMC1Discount to txtMC5Discount, and the fifth box
			' feeds CentreXDiscount.
			m_tblParameterFinance.Centre1Discount = CType(Me.GetNumericValue(txtMC1Discount.Text), Single)
			m_tblParameterFinance.Centre2Discount = CType(Me.GetNumericValue(txtMC2Discount.Text), Single)
			m_tblParameterFinance.Centre3Discount = CType(Me.GetNumericValue(txtMC3Discount.Text), Single)
			m_tblParameterFinance.Centre4Discount = CType(Me.GetNumericValue(txtMC4Discount.Text), Single)
			m_tblParameterFinance.CentreXDiscount = CType(Me.GetNumericValue(txtMC5Discount.Text), Single)
		ElseIf rbMCMutiPercentage.Checked = True Then
			m_tblParameterFinance.CentreCharge = "P"
			m_tblParameterFinance.Centre1Discount = CType(Me.GetNumericValue(txtMC1Discount.Text), Single)
			m_tblParameterFinance.Centre2Discount = CType(Me.GetNumericValue(txtMC2Discount.Text), Single)
			m_tblParameterFinance.Centre3Discount = CType(Me.GetNumericValue(txtMC3Discount.Text), Single)
			m_tblParameterFinance.Centre4Discount = CType(Me.GetNumericValue(txtMC4Discount.Text), Single)
			m_tblParameterFinance.CentreXDiscount = CType(Me.GetNumericValue(txtMC5Discount.Text), Single)
		End If

		'ensemble side
		'Ensemble Enrolment Fee
		If rbENoEnrolmentFee.Checked = True Then
			' Group fee type again uses 0/1/2, driven by the rbE buttons.
			m_tblParameterFinance.GroupEnrolmentFeeType = CType(0, Int16)
		ElseIf rbEEnrolmentFeeForFirstTermOnly.Checked = True Then
			m_tblParameterFinance.GroupEnrolmentFeeType = CType(1, Int16)
		ElseIf rbEEnrolmentFeeFirstTermFirstLesson.Checked = True Then
			m_tblParameterFinance.GroupEnrolmentFeeType = CType(2, Int16)
		End If

		'Ensemble Remission
		If rbENoRemission.Checked = True Then
			' Group remission uses the same 0/1/2 Byte codes.
			m_tblParameterFinance.GroupEnrolmentRemission = CType(0, Byte)
		ElseIf rbEApplyRemission.Checked = True Then
			m_tblParameterFinance.GroupEnrolmentRemission = CType(1, Byte)
		ElseIf rbEZeroEnrolment.Checked = True Then
			m_tblParameterFinance.GroupEnrolmentRemission = CType(2, Byte)
		End If

		'Ensemble Charge
		If rbEChargeForEachMembership.Checked = True Then
			' The group charge has seven modes: L, H, S, C, X, V and P. Only V and P read the
			' discount boxes; the other five all zero the group discounts.
			m_tblParameterFinance.GroupCharge = "L"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0
		ElseIf rbESingleHighestChargeGroup.Checked = True Then
			m_tblParameterFinance.GroupCharge = "H"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0
		ElseIf rbEFreeIfPayingForSchool.Checked = True Then
			m_tblParameterFinance.GroupCharge = "S"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0
		ElseIf rbEFreeIfPayingForCentre.Checked = True Then
			' C and X are group-only codes, keyed to rbEFreeIfPayingForCentre and
			' rbEFreeIfPayingForSchoolOrCentre.
			m_tblParameterFinance.GroupCharge = "C"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0
		ElseIf rbEFreeIfPayingForSchoolOrCentre.Checked = True Then
			m_tblParameterFinance.GroupCharge = "X"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0
		ElseIf rbEMutiValue.Checked = True Then
			m_tblParameterFinance.GroupCharge = "V"
			' The tiered group modes read txtGroup1Discount to txtGroup5Discount, and the fifth
			' box feeds GroupXDiscount.
			m_tblParameterFinance.Group1Discount = CType(Me.GetNumericValue(txtGroup1Discount.Text), Single)
			m_tblParameterFinance.Group2Discount = CType(Me.GetNumericValue(txtGroup2Discount.Text), Single)
			m_tblParameterFinance.Group3Discount = CType(Me.GetNumericValue(txtGroup3Discount.Text), Single)
			m_tblParameterFinance.Group4Discount = CType(Me.GetNumericValue(txtGroup4Discount.Text), Single)
			m_tblParameterFinance.GroupXDiscount = CType(Me.GetNumericValue(txtGroup5Discount.Text), Single)
		ElseIf rbEMutiPercentage.Checked = True Then
			m_tblParameterFinance.GroupCharge = "P"
			m_tblParameterFinance.Group1Discount = CType(Me.GetNumericValue(txtGroup1Discount.Text), Single)
			m_tblParameterFinance.Group2Discount = CType(Me.GetNumericValue(txtGroup2Discount.Text), Single)
			m_tblParameterFinance.Group3Discount = CType(Me.GetNumericValue(txtGroup3Discount.Text), Single)
			m_tblParameterFinance.Group4Discount = CType(Me.GetNumericValue(txtGroup4Discount.Text), Single)
			m_tblParameterFinance.GroupXDiscount = CType(Me.GetNumericValue(txtGroup5Discount.Text), Single)
		End If

		'Application Invoicing
		If ckbPrintApplicationInvoice.Checked = True Then
			' PrintApplicationInvoice ends up equal to the check box state.
			m_tblParameterFinance.PrintApplicationInvoice = True
		Else
			m_tblParameterFinance.PrintApplicationInvoice = False
		End If

		'Charge VAT?
		If ckbChargeVAT.Checked = True Then
			' School VAT is stored as Int16 1 or 0, while the adult and payer VAT settings below
			' are Booleans. Code that reads the record must treat them differently.
			m_tblParameterFinance.ApplyVatToSchools = CType(1, Int16)
		ElseIf ckbChargeVAT.Checked = False Then
			m_tblParameterFinance.ApplyVatToSchools = CType(0, Int16)
		End If
		' Copied directly from the check box.
		m_tblParameterFinance.ApplyVatToAdults = chkApplyVatToAdults.Checked

		If Me.chkApplyVatToPayers.Checked Then
			' Both branches together make ApplyVatToPayers equal to the check box state.
			m_tblParameterFinance.ApplyVatToPayers = True
		Else
			m_tblParameterFinance.ApplyVatToPayers = False
		End If


		'invoicing tab.
		If rbNoDiscount.Checked Then
			' This reads the same three radio buttons as the earlier sibling block, so it writes
			' the same letter again. The sibling amounts are not touched here.
			m_tblParameterFinance.SiblingDiscountType = "N"
		ElseIf rbDiscountAmount.Checked Then
			m_tblParameterFinance.SiblingDiscountType = "V"
		ElseIf rbDiscountPercentage.Checked Then
			m_tblParameterFinance.SiblingDiscountType = "P"
		End If

		'apply sibling discount to which subjects
		m_tblParameterFinance.SiblingDiscountApplyToSchoolTuition = ckbSchoolTuition.Checked
		' These flags choose which kinds of charge the sibling discount applies to. Each one is
		' copied from its own check box.
		m_tblParameterFinance.SiblingDiscountApplyToCentreTuition = ckbMusicTuition.Checked
		m_tblParameterFinance.SiblingDiscountApplyToGroupMembership = ckbGroupMembership.Checked
		m_tblParameterFinance.SiblingDiscountApplyToSubscription = Me.chkSubscription.Checked
		m_tblParameterFinance.SiblingDiscountApplyToResourceHire = ckbInstrumentHire.Checked

		'Payer Invoice methods Adjustment
		m_tblParameterFinance.PayerInvoiceMethodsAdjustment = curPayerInvoiceMethodAdjustment.Value
		' The late payment surcharge comes from a currency control. The period is narrowed to
		' Int16 with the usual rounding and overflow rules.
		m_tblParameterFinance.PayerLatePaymentSurcharge = curLatePaymentCharge.Value
		m_tblParameterFinance.PayerLatePaymentPeriod = CType(nudLatePaymentPeriod.Value, Int16)

		' Flags for what appears on parent and school invoices are copied straight from their
		' check boxes.
		m_tblParameterFinance.IncRemissionLinesOnParentInvoice = chkSupportInvoiceRemissionLines.Checked
		m_tblParameterFinance.IncRefIDOnParentInvoice = chkIncRefIDOnParentInvoice.Checked
		m_tblParameterFinance.IncSerialNoOnParentInvoice = Me.chkIncSerialNoOnParentInvoice.Checked
		m_tblParameterFinance.IncTeacherOnParentInvoice = chkIncTeacherOnParentInvoice.Checked
		m_tblParameterFinance.incTeacherNameOnSchoolInvoices = chkincTeacherNameOnSchoolInvoices.Checked
		m_tblParameterFinance.incNonDeliveredZeroChargeItemsOnSchoolInvoices = chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Checked

		' PaymentPeriod takes the control's Value as is.
		m_tblParameterFinance.PaymentPeriod = txtPaymentPeriod.Value

		' The financial controller's name comes from one composite control that exposes Title,
		' FirstName and LastName separately.
		m_tblParameterFinance.FinancialControllerTitle = txtFinancialControllerName.Title
		m_tblParameterFinance.FinancialControllerFirstName = txtFinancialControllerName.FirstName
		m_tblParameterFinance.FinancialControllerLastName = txtFinancialControllerName.LastName

		' The write-off code is the selected combo Value.
		m_tblParameterFinance.WriteOffExpenseCode = cbxWriteOffExpense.Value
		' Copied straight from its check box.
		m_tblParameterFinance.AllowNegativePostings = chkAllowNegativePostings.Checked

		m_tblParameterFinance.IncludeAdultsInSiblingDiscount = Me.chkIncludeAdultsInSiblingDiscount.Checked
		m_tblParameterFinance.IncSerialNoOnSchoolBilling = Me.chkIncSerialNoOnSchoolBilling.Checked
		m_tblParameterFinance.IncRefIdOnSchoolBilling = Me.chkIncRefIdOnSchoolBilling.Checked
		' Copied straight from its check box.
		m_tblParameterFinance.CreateInvoiceWithApplication = Me.chkCreateInvoiceWithApplication.Checked

		'General Tab
		'Enrolment fee 
		If rbGeneralNoEnrolmentFee.Checked = True Then
			' The general fee type is only ever 0 or 2. Any state other than
			' rbGeneralNoEnrolmentFee being checked stores 2, so code 1 is never produced here,
			' unlike the other areas.
			m_tblParameterFinance.GeneralEnrolmentFeeType = CType(0, Int16)
		Else
			m_tblParameterFinance.GeneralEnrolmentFeeType = CType(2, Int16)
		End If

		'Enrolment Remission
		If rbGNoApplyRemission.Checked = True Then
			' The Else branch means a general remission code is always written: anything other
			' than the first two buttons stores 2.
			m_tblParameterFinance.GeneralEnrolmentRemission = CType(0, Byte)
		ElseIf rbGApplyRemission.Checked = True Then
			m_tblParameterFinance.GeneralEnrolmentRemission = CType(1, Byte)
		Else
			m_tblParameterFinance.GeneralEnrolmentRemission = CType(2, Byte)
		End If

		' Fee amount and invoice text for the general area.
		m_tblParameterFinance.GeneralEnrolmentFee = curGeneralEnrolmentFee.Value
		m_tblParameterFinance.GeneralEnrolmentText = txtGeneralEnrolmentText.Text


		'Subscription Tab
		'Enrolment Fee Type
		If rbSubNoEnrolmentFee.Checked = True Then
			' Subscription fee type falls back to 2 when neither of the first two buttons is
			' checked, so a value is always written.
			m_tblParameterFinance.SubscriptionEnrolmentFeeType = CType(0, Int16)
		ElseIf rbSubEnrolmentFeeForFirstTermOnly.Checked = True Then
			m_tblParameterFinance.SubscriptionEnrolmentFeeType = CType(1, Int16)
		Else
			m_tblParameterFinance.SubscriptionEnrolmentFeeType = CType(2, Int16)
		End If

		'Enrolment Remission
		If rbSubNoRemission.Checked = True Then
			' Subscription remission likewise falls back to 2.
			m_tblParameterFinance.SubscriptionEnrolmentRemission = CType(0, Byte)
		ElseIf rbSubApplyRemission.Checked = True Then
			m_tblParameterFinance.SubscriptionEnrolmentRemission = CType(1, Byte)
		Else
			m_tblParameterFinance.SubscriptionEnrolmentRemission = CType(2, Byte)
		End If

		' Fee amount and invoice text for subscriptions.
		m_tblParameterFinance.SubscriptionEnrolmentFee = curSubscriptionEnrolmentFee.Value
		m_tblParameterFinance.SubscriptionEnrolmentText = txtSubscriptionEnrolmentText.Text

		'Charge Type
		If rbSubChargeForEachSubscription.Checked = True Then
			' The subscription charge uses L, H, V and P only. The overall-highest-charge block
			' further down does not touch these fields.
			m_tblParameterFinance.SubscriptionCharge = "L"
			m_tblParameterFinance.Subscription1Discount = 0
			m_tblParameterFinance.Subscription2Discount = 0
			m_tblParameterFinance.Subscription3Discount = 0
			m_tblParameterFinance.Subscription4Discount = 0
			m_tblParameterFinance.SubscriptionXDiscount = 0
		ElseIf rbSubSingleHighestChargeGroup.Checked = True Then
			m_tblParameterFinance.SubscriptionCharge = "H"
			m_tblParameterFinance.Subscription1Discount = 0
			m_tblParameterFinance.Subscription2Discount = 0
			m_tblParameterFinance.Subscription3Discount = 0
			m_tblParameterFinance.Subscription4Discount = 0
			m_tblParameterFinance.SubscriptionXDiscount = 0
		ElseIf rbSubMutiValue.Checked = True Then
			m_tblParameterFinance.SubscriptionCharge = "V"
			' The tiered subscription modes read txtSub1Discount to txtSub5Discount, and the fifth
			' box feeds SubscriptionXDiscount.
			m_tblParameterFinance.Subscription1Discount = CType(Me.GetNumericValue(txtSub1Discount.Text), Single)
			m_tblParameterFinance.Subscription2Discount = CType(Me.GetNumericValue(txtSub2Discount.Text), Single)
			m_tblParameterFinance.Subscription3Discount = CType(Me.GetNumericValue(txtSub3Discount.Text), Single)
			m_tblParameterFinance.Subscription4Discount = CType(Me.GetNumericValue(txtSub4Discount.Text), Single)
			m_tblParameterFinance.SubscriptionXDiscount = CType(Me.GetNumericValue(txtSub5Discount.Text), Single)
		ElseIf rbSubMutiPercentage.Checked = True Then
			m_tblParameterFinance.SubscriptionCharge = "P"
			m_tblParameterFinance.Subscription1Discount = CType(Me.GetNumericValue(txtSub1Discount.Text), Single)
			m_tblParameterFinance.Subscription2Discount = CType(Me.GetNumericValue(txtSub2Discount.Text), Single)
			m_tblParameterFinance.Subscription3Discount = CType(Me.GetNumericValue(txtSub3Discount.Text), Single)
			m_tblParameterFinance.Subscription4Discount = CType(Me.GetNumericValue(txtSub4Discount.Text), Single)
			m_tblParameterFinance.SubscriptionXDiscount = CType(Me.GetNumericValue(txtSub5Discount.Text), Single)
		End If
		' Copied straight from its check box.
		m_tblParameterFinance.ShowSubscriptionPaidItemsOnInvoice = chkShowSubscriptionPaidItemsOnInvoice.Checked

		' The funding source radio buttons count only when the education parameters, looked up by
		' Common.ConnectionKey, have UseFunding set. Otherwise both sources are forced to P.
		If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFunding Then

			' These are separate If statements rather than ElseIf. If none is checked the field
			' keeps its old value, and if several were checked the last one wins (S over G over
			' P).
			If rdoPupilFunding.Checked = True Then
				m_tblParameterFinance.GroupFundingSource = "P"
			End If

			If rdoUseGroupFunding.Checked = True Then
				m_tblParameterFinance.GroupFundingSource = "G"
			End If
			If rdoUsePupilSchoolFunding.Checked = True Then
				m_tblParameterFinance.GroupFundingSource = "S"
			End If

			' The subscription source offers only P and S. There is no G choice for subscriptions.
			If rdoPupilFundingSubscription.Checked = True Then
				m_tblParameterFinance.SubscriptionFundingSource = "P"
			End If
			If rdoUsePupilSchoolFundingSub.Checked = True Then
				m_tblParameterFinance.SubscriptionFundingSource = "S"
			End If

		Else
			' With funding off, both sources are reset to P even if a different code was stored
			' before.
			m_tblParameterFinance.GroupFundingSource = "P"
			m_tblParameterFinance.SubscriptionFundingSource = "P"
		End If

		'Direct Debit Billing
		m_tblParameterFinance.DDBillingType = cbxDDBillingType.Value
		' The direct debit department and ledger code are taken from their combos without checks.
		m_tblParameterFinance.DDDepartment = cbxDDDepartment.Value
		m_tblParameterFinance.DDLedgerCodeID = cbxDDLedgerCode.Value
		' BankID is cleared when the default bank box is unticked or the combo has no value.
		' OrElse stops the combo comparison once the box is known to be unticked.
		If chkDefaultBank.Checked = False OrElse cbxBank.Value = Nothing Then
			m_tblParameterFinance.BankID = Nothing
		Else
			m_tblParameterFinance.BankID = cbxBank.Value
		End If
		' Copied straight from its check box.
		m_tblParameterFinance.UseAlternateDDRate = chkAlternativeDDRate.Checked

		'USE highest charge
		If chkOverallHighestCharge.Checked = True Then
			' This must stay after the school, centre and group charge blocks. It overwrites all
			' three charges with O and zeroes their discounts, whatever radio buttons were chosen.
			' For example, with rbSMutiPercentage and 5 in the first box, ticking this box still
			' leaves SchoolCharge O and School1Discount 0.
			m_tblParameterFinance.OverallHighestCharge = True
			m_tblParameterFinance.SchoolCharge = "O"
			m_tblParameterFinance.School1Discount = 0
			m_tblParameterFinance.School2Discount = 0
			m_tblParameterFinance.School3Discount = 0
			m_tblParameterFinance.School4Discount = 0
			m_tblParameterFinance.SchoolXDiscount = 0

			m_tblParameterFinance.CentreCharge = "O"
			m_tblParameterFinance.Centre1Discount = 0
			m_tblParameterFinance.Centre2Discount = 0
			m_tblParameterFinance.Centre3Discount = 0
			m_tblParameterFinance.Centre4Discount = 0
			m_tblParameterFinance.CentreXDiscount = 0

			m_tblParameterFinance.GroupCharge = "O"
			m_tblParameterFinance.Group1Discount = 0
			m_tblParameterFinance.Group2Discount = 0
			m_tblParameterFinance.Group3Discount = 0
			m_tblParameterFinance.Group4Discount = 0
			m_tblParameterFinance.GroupXDiscount = 0

		Else
			' When unticked, only the flag is cleared. The charge codes written by the radio
			' blocks above stand.
			m_tblParameterFinance.OverallHighestCharge = False
		End If

		' CType to Integer rounds a fractional value, with ties to even.
		m_tblParameterFinance.GroupNoOfFreeTerms = CType(nudGroupNoOfFreeTerms.Value, Integer)

		' Repeats the earlier write from the same check box, so the stored value does not change.
		m_tblParameterFinance.UseSubjectOnParentInvoice = chkUseSubjectOnParentInvoice.Checked

		'Subsidy

		m_tblParameterFinance.BillByResourceRequirement = chkBillByRequirement.Checked
		' Subsidy display flag copied from its check box.
		m_tblParameterFinance.IncPupilNamesOnSubsidy = chkIncPupilNamesOnSubsidy.Checked

		' The centre and school funding options store the option set's Value as is.
		m_tblParameterFinance.CentreFunding = optCentreFunding.Value
		m_tblParameterFinance.SchoolFunding = optSchoolFunding.Value

	End Sub

#End Region


End Class
