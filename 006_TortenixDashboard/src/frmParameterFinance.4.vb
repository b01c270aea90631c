' Copies the finance parameter record held in m_tblParameterFinance onto the controls of the
' finance parameter form. Data flows one way, from record to screen. Each discount family
' (sibling, school, centre, group, subscription) maps a one-letter code to a radio button and
' fills five discount boxes as currency or as a two-decimal percentage, showing or hiding its
' panel. Enrolment fee type and remission codes 0 to 2 pick radio buttons. Funding source options
' depend on the education parameter record, read during the display, and a missing direct debit
' ledger code or department falls back to the first lookup entry.
#Region " Imports "

Imports Infragistics.Win.UltraWinEditors

Imports Tortenix.DataObject

#End Region

Partial Public Class frmParameterFinance
	Inherits frmSingleBase

#Region " Methods "

	''' <summary>
	''' Reads m_tblParameterFinance with no Nothing check, so the record must be assigned before
	''' this runs. Codes outside the handled cases of any Select leave that radio group and its
	''' boxes as they already were on screen.
	''' </summary>
	Private Sub DisplayData()

		' Used as the Case value for Boolean fields: Case BOOTRUE matches when the field is True,
		' and Case Else covers False. The result is the same as the direct Checked assignments
		' used elsewhere in this method.
		Const BOOTRUE = True

		'---------- Sibling1+2 Discount Types ----------
		Select Case m_tblParameterFinance.SiblingDiscountType
			' "N" touches no discount box, so the five boxes keep whatever text they held before.
			' This only looks empty on a freshly opened form.
			Case "N" 'None
				rbNoDiscount.Checked = True

			Case "V" 'Value
				rbDiscountAmount.Checked = True
				' The named "Currency" format uses the current culture's currency symbol and
				' decimal places. For example, 5 shows as 5.00 with the local symbol.
				txtFirstDiscount.Text = Format(m_tblParameterFinance.Sibling1Discount, "Currency")
				txtSecondDiscount.Text = Format(m_tblParameterFinance.Sibling2Discount, "Currency")
				txtThirdDiscount.Text = Format(m_tblParameterFinance.Sibling3Discount, "Currency")
				txtFourthDiscount.Text = Format(m_tblParameterFinance.Sibling4Discount, "Currency")
				' The fifth box is filled from SiblingXDiscount rather than a numbered Sibling5
				' field. The same pattern, an X field for the fifth box, repeats in every discount
				' family below.
				txtFifthDiscount.Text = Format(m_tblParameterFinance.SiblingXDiscount, "Currency")

			Case "P" 'Percentage
				rbDiscountPercentage.Checked = True
				' The percentage sign is appended outside the format string, so the stored number
				' is shown as is rather than multiplied by 100. For example, 12.5 becomes
				' "12.50%". Putting "%" inside the format pattern would scale the value.
				txtFirstDiscount.Text = Format(m_tblParameterFinance.Sibling1Discount, "0.00") & "%"
				txtSecondDiscount.Text = Format(m_tblParameterFinance.Sibling2Discount, "0.00") & "%"
				txtThirdDiscount.Text = Format(m_tblParameterFinance.Sibling3Discount, "0.00") & "%"
				txtFourthDiscount.Text = Format(m_tblParameterFinance.Sibling4Discount, "0.00") & "%"
				txtFifthDiscount.Text = Format(m_tblParameterFinance.SiblingXDiscount, "0.00") & "%"
		End Select

		' Boolean record fields are assigned straight to Checked here. The Select Case BOOTRUE
		' blocks further down reach the same result.
		chkUseExternalDebt.Checked = m_tblParameterFinance.UseExternalDebt
		chkChargeShortDsc.Checked = m_tblParameterFinance.UseActivityRasteShortDsc
		chkFundingShortDsc.Checked = m_tblParameterFinance.UseFundingShortDsc
		chkSiblingDiscountApplyIfMultiActivityDiscount.Checked = m_tblParameterFinance.SiblingDiscountApplyIfMultiActivityDiscount
		chkCalculateRemissionBeforeSubsidy.Checked = m_tblParameterFinance.CalculateRemissionBeforeSubsidy

		' The up-down controls are filled through Text from CStr strings, leaving the control to
		' parse them. The late payment period instead goes through Value with a CDec conversion.
		nudNoOfLetters.Text = CStr(m_tblParameterFinance.DebtLetterCount)
		nudDaysBeforeLetter1.Text = CStr(m_tblParameterFinance.DebtLetter1Days)
		nudDaysBeforeLetter2.Text = CStr(m_tblParameterFinance.DebtLetter2Days)
		nudDaysBeforeLetter3.Text = CStr(m_tblParameterFinance.DebtLetter3Days)
		nudDaysBeforeLetter4.Text = CStr(m_tblParameterFinance.DebtLetter4Days)
		curLatePaymentCharge.Text = CStr(m_tblParameterFinance.PayerLatePaymentSurcharge)
		nudLatePaymentPeriod.Value = CDec(m_tblParameterFinance.PayerLatePaymentPeriod)
		curPayerInvoiceMethodAdjustment.Text = CStr(m_tblParameterFinance.PayerInvoiceMethodsAdjustment)
		' The minimum issue and chase values are assigned to Value directly, with no formatting.
		' The currency editors handle their own display.
		curIssueValue.Value = m_tblParameterFinance.Minlettervalue
		curChaseValue.Value = m_tblParameterFinance.Minletterprogressvalue

		chkUseCreditReasons.Checked = m_tblParameterFinance.UseCreditReasons

		chkUseInvoiceSets.Checked = m_tblParameterFinance.UseInvoiceSets
		chkTuitionCredit.Checked = m_tblParameterFinance.UseTuitionCredit
		chkDetailedAllocation.Checked = m_tblParameterFinance.UseDetailedAllocation

		chkUseActivityRateRules.Checked = m_tblParameterFinance.UseActivityRateRules
		chkUseActivityRateLedgerCode.Checked = m_tblParameterFinance.UseActivityRateLedgerCode

		chkManualDebtorAccountNo.Checked = m_tblParameterFinance.ManualDebtorAccountNo

		'-----------Schools---------------
		nudSchoolNoOfLetters.Text = CStr(m_tblParameterFinance.SchoolDebtLetterCount)
		nudSchoolDaysBeforeLetter1.Text = CStr(m_tblParameterFinance.SchoolDebtLetter1Days)
		nudSchoolDaysBeforeLetter2.Text = CStr(m_tblParameterFinance.SchoolDebtLetter2Days)
		nudSchoolDaysBeforeLetter3.Text = CStr(m_tblParameterFinance.SchoolDebtLetter3Days)
		nudSchoolDaysBeforeLetter4.Text = CStr(m_tblParameterFinance.SchoolDebtLetter4Days)
		txtSchoolIssueValue.Value = m_tblParameterFinance.SchoolMinLetterValue
		txtSchoolChaseValue.Value = m_tblParameterFinance.SchoolMinLetterProgressValue
		txtDebtorAccountNo.Text = m_tblParameterFinance.DefaultDebtorAccountNo

		Select Case m_tblParameterFinance.TeacherDebtLetters
			Case BOOTRUE
				ckbSendListDebtsTeachers.Checked = True
			Case Else
				ckbSendListDebtsTeachers.Checked = False
		End Select

		Select Case m_tblParameterFinance.SchoolDebtLetters
			Case BOOTRUE
				ckbSendListDebtsSchools.Checked = True
			Case Else
				ckbSendListDebtsSchools.Checked = False
		End Select

		chkIncludeFullRemissionPupilsInLetters.Checked = m_tblParameterFinance.IncludeFullRemissionPupilsInLetters
		nudTeacherSchoolLetterNo.Text = CStr(m_tblParameterFinance.TeacherSchoolLetterNo)

		txtDirectInvoiceTitle.Text = m_tblParameterFinance.DirectInvoiceTitle
		txtSchoolInvoiceTitle.Text = m_tblParameterFinance.SchoolInvoiceTitle

		'finance education
		curSchoolEnrolmentFee.Value = m_tblParameterFinance.SchoolEnrolmentFee
		curCentreEnrolmentFee.Value = m_tblParameterFinance.CentreEnrolmentFee
		curGroupEnrolmentFee.Value = m_tblParameterFinance.GroupEnrolmentFee
		txtGroupEnrolmentText.Text = m_tblParameterFinance.GroupEnrolmentText
		txtSchoolEnrolmentText.Text = m_tblParameterFinance.SchoolEnrolmentText
		txtCentreEnrolmentText.Text = m_tblParameterFinance.CentreEnrolmentText

		' Setting Value selects the combo item whose value equals the stored VAT code.
		cbxVATCode.Value = m_tblParameterFinance.VATCode

		' Codes 0, 1 and 2 map to the three school enrolment fee options. Any other number leaves
		' all three radio buttons unchanged.
		Select Case m_tblParameterFinance.SchoolEnrolmentFeeType
			Case 0	'No enrolment fee
				rbSchoolNoEnrolmentFee.Checked = True
			Case 1	'Fee for first term only
				rbSchoolEnrollmentForFirstTermOnly.Checked = True
			Case 2	'Fee for first term of first lesson
				rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Checked = True
		End Select

		Select Case m_tblParameterFinance.SchoolEnrolmentRemission
			Case 0	 'Do not apply remission
				rbSNoApplyRemission.Checked = True
			Case 1	'Apply Remission
				rbSApplyRemission.Checked = True
			Case 2	'Zero enrolment fee if pupil is full remission
				rbSZeroEnrolment.Checked = True
		End Select

		' Only "P" and "V" use the five per-count discount boxes, so only they make the
		' multi-activity panel visible. "L" and "H" hide it without clearing the boxes.
		Select Case m_tblParameterFinance.SchoolCharge
			Case "L"	 'Charge each lesson
				rbSChargeEachLesson.Checked = True
				pnlSchoolMultiActivityDiscount.Visible = False

			Case "H"	'Single highest charge
				rbSSingleHighestCharge.Checked = True
				pnlSchoolMultiActivityDiscount.Visible = False

			Case "P"	'Multiply by %
				rbSMutiPercentage.Checked = True
				pnlSchoolMultiActivityDiscount.Visible = True
				' The school boxes are written only in the "P" and "V" branches. With "L" or "H"
				' they keep earlier text inside the hidden panel.
				txtSchool1Discount.Text = Format(m_tblParameterFinance.School1Discount, "0.00") & "%"
				txtSchool2Discount.Text = Format(m_tblParameterFinance.School2Discount, "0.00") & "%"
				txtSchool3Discount.Text = Format(m_tblParameterFinance.School3Discount, "0.00") & "%"
				txtSchool4Discount.Text = Format(m_tblParameterFinance.School4Discount, "0.00") & "%"
				txtSchool5Discount.Text = Format(m_tblParameterFinance.SchoolXDiscount, "0.00") & "%"

			Case "V"	'Multiply by value
				rbSMutiValue.Checked = True
				pnlSchoolMultiActivityDiscount.Visible = True
				txtSchool1Discount.Text = Format(m_tblParameterFinance.School1Discount, "Currency")
				txtSchool2Discount.Text = Format(m_tblParameterFinance.School2Discount, "Currency")
				txtSchool3Discount.Text = Format(m_tblParameterFinance.School3Discount, "Currency")
				txtSchool4Discount.Text = Format(m_tblParameterFinance.School4Discount, "Currency")
				txtSchool5Discount.Text = Format(m_tblParameterFinance.SchoolXDiscount, "Currency")
		End Select

		Select Case m_tblParameterFinance.CentreEnrolmentFeeType
			Case 0	'No enrolment fee
				rbMCNoEnrolmentFee.Checked = True
			Case 1	'Fee for first term only
				rbMCEnrolmentFeeForFirstTermOnly.Checked = True
			Case 2	'Fee for first term of first lesson
				rbMCEnrolmentFeeForFirstTermLesson.Checked = True
		End Select

		Select Case m_tblParameterFinance.CentreEnrolmentRemission
			Case 0	 'Do not apply remission
				rbMCDoNotApplyRemission.Checked = True
			Case 1	'Apply Remission
				rbMCApplyRemission.Checked = True
			Case 2	'Zero enrolment fee if pupil is full remission
				rbMCZeroEnrolment.Checked = True
		End Select

		' The centre charge adds an "S" option that the school charge lacks. It hides the discount
		' panel just as "L" and "H" do.
		Select Case m_tblParameterFinance.CentreCharge
			Case "L"	 'Charge each lesson
				rbMCChargeForEachLesson.Checked = True
				pnlMCMultiActivityDiscount.Visible = False

			Case "H"	'Single highest charge
				rbMCSingleHighestCharge.Checked = True
				pnlMCMultiActivityDiscount.Visible = False

			Case "S"	'Free if paying for school
				rbMCFreeIfPayingForSchool.Checked = True
				pnlMCMultiActivityDiscount.Visible = False

			Case "P"	'Multiply by %
				rbMCMutiPercentage.Checked = True
				pnlMCMultiActivityDiscount.Visible = True
				txtMC1Discount.Text = Format(m_tblParameterFinance.Centre1Discount, "0.00") & "%"
				txtMC2Discount.Text = Format(m_tblParameterFinance.Centre2Discount, "0.00") & "%"
				txtMC3Discount.Text = Format(m_tblParameterFinance.Centre3Discount, "0.00") & "%"
				txtMC4Discount.Text = Format(m_tblParameterFinance.Centre4Discount, "0.00") & "%"
				txtMC5Discount.Text = Format(m_tblParameterFinance.CentreXDiscount, "0.00") & "%"

			Case "V"	'Multiply by value
				rbMCMutiValue.Checked = True
				pnlMCMultiActivityDiscount.Visible = True
				txtMC1Discount.Text = Format(m_tblParameterFinance.Centre1Discount, "Currency")
				txtMC2Discount.Text = Format(m_tblParameterFinance.Centre2Discount, "Currency")
				txtMC3Discount.Text = Format(m_tblParameterFinance.Centre3Discount, "Currency")
				txtMC4Discount.Text = Format(m_tblParameterFinance.Centre4Discount, "Currency")
				txtMC5Discount.Text = Format(m_tblParameterFinance.CentreXDiscount, "Currency")
		End Select

		Select Case m_tblParameterFinance.GroupEnrolmentFeeType
			Case 0	'No enrolment fee
				rbENoEnrolmentFee.Checked = True
			Case 1	'Fee for first term only
				rbEEnrolmentFeeForFirstTermOnly.Checked = True
			Case 2	'Fee for first term of first lesson
				rbEEnrolmentFeeFirstTermFirstLesson.Checked = True
		End Select

		Select Case m_tblParameterFinance.GroupEnrolmentRemission
			Case 0	 'Do not apply remission
				rbENoRemission.Checked = True
			Case 1	'Apply Remission
				rbEApplyRemission.Checked = True
			Case 2	'Zero enrolment fee if pupil is full remission
				rbEZeroEnrolment.Checked = True
		End Select

		' The group charge has the widest set of codes: besides L, H, S, P and V it adds "C" and
		' "X". All the non-multiply codes hide the member discount panel.
		Select Case m_tblParameterFinance.GroupCharge
			Case "L"	 'Charge each membership
				rbEChargeForEachMembership.Checked = True
				pnlGroupMultiMemberDiscount.Visible = False

			Case "H"	'Single highest charge
				rbESingleHighestChargeGroup.Checked = True
				pnlGroupMultiMemberDiscount.Visible = False

			Case "S"	'Free if paying for school
				rbEFreeIfPayingForSchool.Checked = True
				pnlGroupMultiMemberDiscount.Visible = False

			Case "C"	'Free if paying for centre
				rbEFreeIfPayingForCentre.Checked = True
				pnlGroupMultiMemberDiscount.Visible = False

			Case "X"	'Free if paying for school or centre
				rbEFreeIfPayingForSchoolOrCentre.Checked = True
				pnlGroupMultiMemberDiscount.Visible = False

			Case "P"	'Multiply by %
				rbEMutiPercentage.Checked = True
				pnlGroupMultiMemberDiscount.Visible = True
				txtGroup1Discount.Text = Format(m_tblParameterFinance.Group1Discount, "0.00") & "%"
				txtGroup2Discount.Text = Format(m_tblParameterFinance.Group2Discount, "0.00") & "%"
				txtGroup3Discount.Text = Format(m_tblParameterFinance.Group3Discount, "0.00") & "%"
				txtGroup4Discount.Text = Format(m_tblParameterFinance.Group4Discount, "0.00") & "%"
				txtGroup5Discount.Text = Format(m_tblParameterFinance.GroupXDiscount, "0.00") & "%"

			Case "V"	'Multiply by value
				rbEMutiValue.Checked = True
				pnlGroupMultiMemberDiscount.Visible = True
				txtGroup1Discount.Text = Format(m_tblParameterFinance.Group1Discount, "Currency")
				txtGroup2Discount.Text = Format(m_tblParameterFinance.Group2Discount, "Currency")
				txtGroup3Discount.Text = Format(m_tblParameterFinance.Group3Discount, "Currency")
				txtGroup4Discount.Text = Format(m_tblParameterFinance.Group4Discount, "Currency")
				txtGroup5Discount.Text = Format(m_tblParameterFinance.GroupXDiscount, "Currency")
		End Select

		Select Case m_tblParameterFinance.PrintApplicationInvoice
			Case BOOTRUE
				ckbPrintApplicationInvoice.Checked = True
			Case Else
				ckbPrintApplicationInvoice.Checked = False
		End Select

		' The VAT switches for schools, adults and payers are set independently of the VAT code
		' combo above.
		ckbChargeVAT.Checked = m_tblParameterFinance.ApplyVatToSchools
		chkApplyVatToAdults.Checked = m_tblParameterFinance.ApplyVatToAdults
		chkApplyVatToPayers.Checked = m_tblParameterFinance.ApplyVatToPayers

		Select Case m_tblParameterFinance.SiblingDiscountApplyToSchoolTuition
			Case BOOTRUE
				ckbSchoolTuition.Checked = True
			Case Else
				ckbSchoolTuition.Checked = False
		End Select

		Select Case m_tblParameterFinance.SiblingDiscountApplyToCentreTuition
			Case BOOTRUE
				ckbMusicTuition.Checked = True
			Case Else
				ckbMusicTuition.Checked = False
		End Select


		Select Case m_tblParameterFinance.SiblingDiscountApplyToGroupMembership
			Case BOOTRUE
				ckbGroupMembership.Checked = True
			Case Else
				ckbGroupMembership.Checked = False
		End Select

		chkSubscription.Checked = m_tblParameterFinance.SiblingDiscountApplyToSubscription
		ckbInstrumentHire.Checked = m_tblParameterFinance.SiblingDiscountApplyToResourceHire

		' A non-zero LateStartDiscount is what turns the option on. For example, 10 gives a ticked
		' box, an enabled percentage field and the text "10". A value of 0 unticks the box and
		' disables the field.
		If m_tblParameterFinance.LateStartDiscount <> 0.0 Then
			chkLateStartDiscount.Checked = True
			txtTermPercentage.Enabled = True
		Else
			chkLateStartDiscount.Checked = False
			txtTermPercentage.Enabled = False
		End If

		' This is written in both branches, so a disabled field still shows "0" when the discount
		' is zero.
		txtTermPercentage.Text = CStr(m_tblParameterFinance.LateStartDiscount)

		' The early finish discount follows the same rule as the late start discount. Non-zero
		' ticks the box and enables its percentage field, and zero disables it.
		If m_tblParameterFinance.EarlyFinishDiscount <> 0.0 Then
			chkEarlyFinishDiscount.Checked = True
			txtEarlyFinishPercentage.Enabled = True
		Else
			chkEarlyFinishDiscount.Checked = False
			txtEarlyFinishPercentage.Enabled = False
		End If

		txtEarlyFinishPercentage.Text = CStr(m_tblParameterFinance.EarlyFinishDiscount)

		' The name control receives the title, first name and last name as three separate values,
		' in that order.
		txtFinancialControllerName.Populate(m_tblParameterFinance.FinancialControllerTitle, m_tblParameterFinance.FinancialControllerFirstName, m_tblParameterFinance.FinancialControllerLastName)

		chkSupportInvoiceRemissionLines.Checked = m_tblParameterFinance.IncRemissionLinesOnParentInvoice
		chkIncRefIDOnParentInvoice.Checked = m_tblParameterFinance.IncRefIDOnParentInvoice
		chkIncSerialNoOnParentInvoice.Checked = m_tblParameterFinance.IncSerialNoOnParentInvoice
		chkIncTeacherOnParentInvoice.Checked = m_tblParameterFinance.IncTeacherOnParentInvoice

		chkincTeacherNameOnSchoolInvoices.Checked = m_tblParameterFinance.incTeacherNameOnSchoolInvoices
		chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Checked = m_tblParameterFinance.incNonDeliveredZeroChargeItemsOnSchoolInvoices

		' The payment period and the write-off expense code go through Value. The combo then
		' selects the item matching the stored code.
		txtPaymentPeriod.Value = m_tblParameterFinance.PaymentPeriod
		cbxWriteOffExpense.Value = m_tblParameterFinance.WriteOffExpenseCode
		chkAllowNegativePostings.Checked = m_tblParameterFinance.AllowNegativePostings
		chkIncludeAdultsInSiblingDiscount.Checked = m_tblParameterFinance.IncludeAdultsInSiblingDiscount

		chkIncSerialNoOnSchoolBilling.Checked = m_tblParameterFinance.IncSerialNoOnSchoolBilling
		chkIncRefIdOnSchoolBilling.Checked = m_tblParameterFinance.IncRefIdOnSchoolBilling
		chkCreateInvoiceWithApplication.Checked = m_tblParameterFinance.CreateInvoiceWithApplication

		'---------------------------Enrolment Fee----------------------------
		Select Case m_tblParameterFinance.GeneralEnrolmentFeeType
			' Only codes 0 and 2 are handled for the general enrolment fee. A stored 1 leaves both
			' radio buttons unchanged.
			Case 0	'No enrolment fee
				rbGeneralNoEnrolmentFee.Checked = True
			Case 2	'Fee for first term of first lesson
				rbGeneralEnrolmentFeeFirstTermOfFirstLesson.Checked = True
		End Select

		' The general remission codes use the same 0 to 2 meanings as the school, centre and group
		' remission blocks.
		Select Case m_tblParameterFinance.GeneralEnrolmentRemission
			Case 0	 'Do not apply remission
				rbGNoApplyRemission.Checked = True
			Case 1	'Apply Remission
				rbGApplyRemission.Checked = True
			Case 2	'Zero enrolment fee if pupil is full remission
				rbGZeroEnrolment.Checked = True
		End Select

		curGeneralEnrolmentFee.Value = m_tblParameterFinance.GeneralEnrolmentFee
		txtGeneralEnrolmentText.Text = m_tblParameterFinance.GeneralEnrolmentText

		'----------------------Subscription Fee----------------------------
		Select Case m_tblParameterFinance.SubscriptionEnrolmentFeeType
			Case 0	'No enrolment fee
				rbSubNoEnrolmentFee.Checked = True
			Case 1	'Fee for first term only
				rbSubEnrolmentFeeForFirstTermOnly.Checked = True
			Case 2	'Fee for first term of first lesson
				rbSubEnrolmentFeeFirstTermFirstLesson.Checked = True
		End Select

		Select Case m_tblParameterFinance.SubscriptionEnrolmentRemission
			Case 0	 'Do not apply remission
				rbSubNoRemission.Checked = True
			Case 1	'Apply Remission
				rbSubApplyRemission.Checked = True
			Case 2	'Zero enrolment fee if pupil is full remission
				rbSubZeroEnrolment.Checked = True
		End Select

		curSubscriptionEnrolmentFee.Value = m_tblParameterFinance.SubscriptionEnrolmentFee
		txtSubscriptionEnrolmentText.Text = m_tblParameterFinance.SubscriptionEnrolmentText

		' The subscription charge accepts L, H, P and V only. Its discount boxes are filled for P
		' and V, following the same percentage and currency rules as the other families.
		Select Case m_tblParameterFinance.SubscriptionCharge
			Case "L"	 'Charge each subscription
				rbSubChargeForEachSubscription.Checked = True
				pnlSubMultiMemberDiscount.Visible = False

			Case "H"	'Single highest charge
				rbSubSingleHighestChargeGroup.Checked = True
				pnlSubMultiMemberDiscount.Visible = False

			Case "P"	'Multiply by %
				rbSubMutiPercentage.Checked = True
				pnlSubMultiMemberDiscount.Visible = True
				txtSub1Discount.Text = Format(m_tblParameterFinance.Subscription1Discount, "0.00") & "%"
				txtSub2Discount.Text = Format(m_tblParameterFinance.Subscription2Discount, "0.00") & "%"
				txtSub3Discount.Text = Format(m_tblParameterFinance.Subscription3Discount, "0.00") & "%"
				txtSub4Discount.Text = Format(m_tblParameterFinance.Subscription4Discount, "0.00") & "%"
				txtSub5Discount.Text = Format(m_tblParameterFinance.SubscriptionXDiscount, "0.00") & "%"

			Case "V"	'Multiply by value
				rbSubMutiValue.Checked = True
				pnlSubMultiMemberDiscount.Visible = True
				txtSub1Discount.Text = Format(m_tblParameterFinance.Subscription1Discount, "Currency")
				txtSub2Discount.Text = Format(m_tblParameterFinance.Subscription2Discount, "Currency")
				txtSub3Discount.Text = Format(m_tblParameterFinance.Subscription3Discount, "Currency")
				txtSub4Discount.Text = Format(m_tblParameterFinance.Subscription4Discount, "Currency")
				txtSub5Discount.Text = Format(m_tblParameterFinance.SubscriptionXDiscount, "Currency")
		End Select

		chkShowSubscriptionPaidItemsOnInvoice.Checked = m_tblParameterFinance.ShowSubscriptionPaidItemsOnInvoice

		' The education parameter record is fetched again on every display, using the common
		' connection key. Only its UseFunding flag is read here.
		Dim oProxyEducationFNSetting As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)
		Dim strGroupFundingSource As String
		Dim strSubFundingSource As String

		' When funding is on, each group funding case sets all three radio buttons explicitly, so
		' exactly one ends up checked. An unknown code leaves them as they were.
		If oProxyEducationFNSetting.UseFunding = True Then
			gbxGroupFundingSource.Visible = True
			strGroupFundingSource = m_tblParameterFinance.GroupFundingSource
			Select Case strGroupFundingSource
				Case "P"        'Pupil
					rdoPupilFunding.Checked = True
					rdoUseGroupFunding.Checked = False
					rdoUsePupilSchoolFunding.Checked = False
				Case "S"        'Pupil School
					rdoPupilFunding.Checked = False
					rdoUseGroupFunding.Checked = False
					rdoUsePupilSchoolFunding.Checked = True
				Case "G"        'Group
					rdoPupilFunding.Checked = False
					rdoUseGroupFunding.Checked = True
					rdoUsePupilSchoolFunding.Checked = False
			End Select
			' The subscription funding source has only the pupil and pupil school choices. A group
			' option is not offered here.
			strSubFundingSource = m_tblParameterFinance.SubscriptionFundingSource
			Select Case strSubFundingSource
				Case "P"
					rdoPupilFundingSubscription.Checked = True
					rdoUsePupilSchoolFundingSub.Checked = False
				Case "S"
					rdoPupilFundingSubscription.Checked = False
					rdoUsePupilSchoolFundingSub.Checked = True
			End Select
		Else
			' With funding off, both funding groups are hidden and their radio buttons are left
			' untouched.
			gbxGroupFundingSource.Visible = False
			gbxSubscriptionFundingSource.Visible = False
		End If
		' BankID can be Nothing. In that case cbxBank keeps its current selection and only the
		' default bank box is unticked.
		If m_tblParameterFinance.BankID IsNot Nothing Then
			cbxBank.Value = m_tblParameterFinance.BankID
			chkDefaultBank.Checked = True
		Else
			chkDefaultBank.Checked = False
		End If

		chkAlternativeDDRate.Checked = m_tblParameterFinance.UseAlternateDDRate

		' The Using block disposes the lookup object once the defaults are read. With no stored DD
		' ledger code, the first entry of LedgerCodeLookup(False) becomes the shown value. An
		' empty lookup list would fail at index 0.
		Using oDL As New LedgerCode(CoreV4.Common.ConnectionKey)
			If m_tblParameterFinance.DDLedgerCodeID Is Nothing Then
				cbxDDLedgerCode.Value = oDL.LedgerCodeLookup(False)(0).ID
			Else
				cbxDDLedgerCode.Value = m_tblParameterFinance.DDLedgerCodeID
			End If
			' The billing type is assigned only when present. Otherwise the combo keeps its
			' current value.
			If m_tblParameterFinance.DDBillingType IsNot Nothing Then cbxDDBillingType.Value = m_tblParameterFinance.DDBillingType
		End Using
		' The department default follows the same fallback rule as the ledger code, taking the
		' first entry of DepartmentLookup(False) when the record holds none.
		Using oDL As New Department(CoreV4.Common.ConnectionKey)
			If m_tblParameterFinance.DDDepartment Is Nothing Then
				cbxDDDepartment.Value = oDL.DepartmentLookup(False)(0).ID
			Else
				cbxDDDepartment.Value = m_tblParameterFinance.DDDepartment
			End If
		End Using

		chkOverallHighestCharge.Checked = m_tblParameterFinance.OverallHighestCharge
		' Runs only after the overall highest charge box and every charge radio button above have
		' been set from the record. Anything it derives from them therefore sees the loaded values
		' rather than earlier screen state.
		SetChargeOptionEnabledByHighestOverallCharge()

		' GroupNoOfFreeTerms is converted with CInt before being assigned to the up-down Value.
		nudGroupNoOfFreeTerms.Value = CInt(m_tblParameterFinance.GroupNoOfFreeTerms)
		chkIncludeVenueOnInvoice.Checked = m_tblParameterFinance.IncVenueOnParentInvoice

		chkUseSubjectOnParentInvoice.Checked = m_tblParameterFinance.UseSubjectOnParentInvoice
		chkHideLookedAfterChildNamesOnInvoices.Checked = m_tblParameterFinance.HideLookedAfterChildNamesOnInvoices

		chkBillByRequirement.Checked = m_tblParameterFinance.BillByResourceRequirement

		chkIncPupilNamesOnSubsidy.Checked = m_tblParameterFinance.IncPupilNamesOnSubsidy

		' The option sets receive the stored centre and school funding values directly. The
		' control picks the matching option.
		optCentreFunding.Value = m_tblParameterFinance.CentreFunding
		optSchoolFunding.Value = m_tblParameterFinance.SchoolFunding

	End Sub

#End Region

End Class
