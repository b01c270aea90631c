' Tracks unsaved edits and keeps the finance parameter form's layout consistent with the options
' chosen. AddHandlers routes the change event of each editable control to the one shared
' FormDataChanged handler. The CheckedChanged handlers show or hide the groups and fields that
' only matter for the chosen discount or enrolment-fee option. The Validated handlers rewrite the
' first three discount boxes as currency or as a percentage, depending on rbDiscountAmount.
' AddHandler adds a new subscription on each call, so AddHandlers must run once per form instance
' or FormDataChanged will fire several times per edit.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Tortenix.CoreV4

Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    ''' <summary>
    ''' Subscriptions are made at run time instead of through Handles, so change tracking starts
    ''' only after this runs. If the form's initial values are loaded before the call, loading them
    ''' does not reach FormDataChanged.
    ''' </summary>
    Private Sub AddHandlers()
        ' This control reports edits through its Modified event instead of TextChanged, so
        ' FormDataChanged runs when that event fires.
        AddHandler txtFinancialControllerName.Modified, AddressOf FormDataChanged

        ' The event used follows each control's kind. Text boxes use TextChanged, so every
        ' keystroke reaches FormDataChanged. Currency, numeric and combo editors use ValueChanged.
        ' Check boxes and radio buttons use CheckedChanged.
        AddHandler chkLateStartDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtTermPercentage.TextChanged, AddressOf FormDataChanged
        AddHandler curChaseValue.ValueChanged, AddressOf FormDataChanged
        AddHandler curGroupEnrolmentFee.ValueChanged, AddressOf FormDataChanged
        AddHandler txtFifthDiscount.TextChanged, AddressOf FormDataChanged
        AddHandler txtFirstDiscount.TextChanged, AddressOf FormDataChanged
        AddHandler txtFourthDiscount.TextChanged, AddressOf FormDataChanged
        AddHandler txtDirectInvoiceTitle.TextChanged, AddressOf FormDataChanged
        AddHandler curIssueValue.ValueChanged, AddressOf FormDataChanged
        AddHandler curCentreEnrolmentFee.ValueChanged, AddressOf FormDataChanged
        AddHandler curSchoolEnrolmentFee.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSecondDiscount.TextChanged, AddressOf FormDataChanged
        AddHandler txtThirdDiscount.TextChanged, AddressOf FormDataChanged
        AddHandler txtSharedLocation.TextChanged, AddressOf FormDataChanged
        AddHandler nudNoOfLetters.ValueChanged, AddressOf FormDataChanged
        AddHandler nudDaysBeforeLetter1.ValueChanged, AddressOf FormDataChanged
        AddHandler nudDaysBeforeLetter2.ValueChanged, AddressOf FormDataChanged
        AddHandler nudDaysBeforeLetter3.ValueChanged, AddressOf FormDataChanged
        AddHandler nudDaysBeforeLetter4.ValueChanged, AddressOf FormDataChanged
        AddHandler txtGroupEnrolmentText.TextChanged, AddressOf FormDataChanged
        AddHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged
        ' rbDiscountAmount, rbDiscountPercentage and rbNoDiscount also have handlers below,
        ' declared with Handles, so one click runs both that handler and FormDataChanged. Within
        ' one radio group a single selection changes Checked on two buttons, so FormDataChanged
        ' can run once for each.
        AddHandler rbDiscountAmount.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbDiscountPercentage.CheckedChanged, AddressOf FormDataChanged
        ' These radio buttons are wired one by one, so a new button added to any of the
        ' enrolment-fee or remission groups must also be added here or choosing it will not count
        ' as a change.
        AddHandler rbEApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEChargeForEachMembership.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEEnrolmentFeeFirstTermFirstLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEEnrolmentFeeForFirstTermOnly.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbENoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbENoRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbESingleHighestChargeGroup.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEFreeIfPayingForCentre.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEFreeIfPayingForSchool.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEFreeIfPayingForSchoolOrCentre.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbEZeroEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCChargeForEachLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCDoNotApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCEnrolmentFeeForFirstTermLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCEnrolmentFeeForFirstTermOnly.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCNoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCSingleHighestCharge.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCFreeIfPayingForSchool.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbMCZeroEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbNoDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSChargeEachLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSchoolEnrollmentForFirstTermOnly.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSchoolEnrolmentFeeFirstTermOfFirstLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSchoolNoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSNoApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSSingleHighestCharge.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSZeroEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkPayClaimsRequireAuthorization.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbChargeVAT.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbGroupMembership.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbMusicTuition.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbInstrumentHire.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSubscription.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbPrintApplicationInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbSchoolTuition.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbSendListDebtsSchools.CheckedChanged, AddressOf FormDataChanged
        AddHandler ckbSendListDebtsTeachers.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncludeFullRemissionPupilsInLetters.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtSchoolInvoiceTitle.TextChanged, AddressOf FormDataChanged
        AddHandler cbxWriteOffExpense.ValueChanged, AddressOf FormDataChanged
        AddHandler chkFundingShortDsc.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkChargeShortDsc.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseExternalDebt.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkApplyVatToAdults.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkApplyVatToPayers.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoActivityRateDurationLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoActivityRateDurationPupil.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtEarlyFinishPercentage.TextChanged, AddressOf FormDataChanged
        AddHandler chkIncTeacherOnParentInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncSerialNoOnParentInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncRefIDOnParentInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkincTeacherNameOnSchoolInvoices.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkAllowNegativePostings.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSiblingDiscountApplyIfMultiActivityDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncludeAdultsInSiblingDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncRefIdOnSchoolBilling.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncSerialNoOnSchoolBilling.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkCalculateRemissionBeforeSubsidy.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkCreateInvoiceWithApplication.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkShowSubscriptionPaidItemsOnInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtSchoolEnrolmentText.TextChanged, AddressOf FormDataChanged
        AddHandler txtCentreEnrolmentText.TextChanged, AddressOf FormDataChanged
        AddHandler curLatePaymentCharge.ValueChanged, AddressOf FormDataChanged
        AddHandler curPayerInvoiceMethodAdjustment.ValueChanged, AddressOf FormDataChanged
        AddHandler nudLatePaymentPeriod.ValueChanged, AddressOf FormDataChanged
        AddHandler rbGeneralEnrolmentFeeFirstTermOfFirstLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbGeneralNoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbGApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbGNoApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbGZeroEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler curGeneralEnrolmentFee.ValueChanged, AddressOf FormDataChanged
        AddHandler txtGeneralEnrolmentText.TextChanged, AddressOf FormDataChanged
        AddHandler txtDebtorAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler rbSubEnrolmentFeeForFirstTermOnly.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSubEnrolmentFeeFirstTermFirstLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSubNoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSubApplyRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSubNoRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler rbSubZeroEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler curSubscriptionEnrolmentFee.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSubscriptionEnrolmentText.TextChanged, AddressOf FormDataChanged
        AddHandler chkUseCreditReasons.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseInvoiceSets.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkTuitionCredit.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUseActivityRateRules.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkManualDebtorAccountNo.CheckedChanged, AddressOf FormDataChanged
        ' txtPaymentPeriod raises ValueChanged, so it is a value editor despite its prefix. The
        ' same holds for txtSchoolIssueValue and txtSchoolChaseValue below.
        AddHandler txtPaymentPeriod.ValueChanged, AddressOf FormDataChanged
        AddHandler chkUseActivityRateLedgerCode.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoPupilFunding.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoUseGroupFunding.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoUsePupilSchoolFunding.CheckedChanged, AddressOf FormDataChanged
        AddHandler nudSchoolNoOfLetters.ValueChanged, AddressOf FormDataChanged
        AddHandler nudSchoolDaysBeforeLetter1.ValueChanged, AddressOf FormDataChanged
        AddHandler nudSchoolDaysBeforeLetter2.ValueChanged, AddressOf FormDataChanged
        AddHandler nudSchoolDaysBeforeLetter3.ValueChanged, AddressOf FormDataChanged
        AddHandler nudSchoolDaysBeforeLetter4.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSchoolIssueValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSchoolChaseValue.ValueChanged, AddressOf FormDataChanged
        AddHandler rdoPupilFundingSubscription.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoUsePupilSchoolFundingSub.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkDefaultBank.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxBank.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDDBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDDDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDDLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler chkDetailedAllocation.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkAlternativeDDRate.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkOverallHighestCharge.CheckedChanged, AddressOf FormDataChanged
        AddHandler nudGroupNoOfFreeTerms.ValueChanged, AddressOf FormDataChanged
        AddHandler chkUseSubjectOnParentInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkHideLookedAfterChildNamesOnInvoices.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncludeVenueOnInvoice.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkBillByRequirement.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkIncPupilNamesOnSubsidy.CheckedChanged, AddressOf FormDataChanged

        ' These two option controls report their selection through ValueChanged rather than
        ' CheckedChanged.
        AddHandler optCentreFunding.ValueChanged, AddressOf FormDataChanged
        AddHandler optSchoolFunding.ValueChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' The handler acts only when the button becomes checked. Unchecking it does nothing here
    ''' because the newly checked sibling's own handler sets the visibility instead. Switching to
    ''' amount mode shows the sibling-amount and apply-discount groups, then calls ValidateAmounts.
    ''' </summary>
    Private Sub rbDiscountAmount_CheckedChanged(sender As Object, e As EventArgs) Handles rbDiscountAmount.CheckedChanged
        If rbDiscountAmount.Checked = True Then
            gbxSiblingAmount.Visible = True
            gbApplyDiscount.Visible = True
            ValidateAmounts()
        End If
    End Sub

    ''' <summary>
    ''' Percentage mode shows the same two groups as amount mode and also calls ValidateAmounts.
    ''' Only the text format applied by the Validated handlers below differs between the two modes.
    ''' </summary>
    Private Sub rbDiscountPercentage_CheckedChanged(sender As Object, e As EventArgs) Handles rbDiscountPercentage.CheckedChanged
        If rbDiscountPercentage.Checked = True Then
            gbxSiblingAmount.Visible = True
            gbApplyDiscount.Visible = True
            ValidateAmounts()
        End If
    End Sub

    ''' <summary>
    ''' Choosing no discount only hides the two groups; the discount boxes keep their text and
    ''' ValidateAmounts is not called. Switching back to amount or percentage shows the old values
    ''' again.
    ''' </summary>
    Private Sub rbNoDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles rbNoDiscount.CheckedChanged
        If rbNoDiscount.Checked = True Then
            gbxSiblingAmount.Visible = False
            gbApplyDiscount.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the discount handlers, this one has an Else branch, so the centre enrolment fee, its
    ''' text and both labels track this button's state in both directions. CheckedChanged fires on
    ''' both check and uncheck, so selecting any other option in the group makes them visible again.
    ''' </summary>
    Private Sub rbMCNoEnrolmentFee_CheckedChanged(sender As Object, e As EventArgs) Handles rbMCNoEnrolmentFee.CheckedChanged
        If rbMCNoEnrolmentFee.Checked = True Then
            lblMCEnrolment.Visible = False
            curCentreEnrolmentFee.Visible = False
            txtCentreEnrolmentText.Visible = False
            lblCentreEnrolmentFee.Visible = False
        Else
            lblMCEnrolment.Visible = True
            curCentreEnrolmentFee.Visible = True
            txtCentreEnrolmentText.Visible = True
            lblCentreEnrolmentFee.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the school enrolment fee, its text and both labels while no fee is chosen, and shows
    ''' them again as soon as another school option is selected.
    ''' </summary>
    Private Sub rbSchoolNoEnrolmentFee_CheckedChanged(sender As Object, e As EventArgs) Handles rbSchoolNoEnrolmentFee.CheckedChanged
        If rbSchoolNoEnrolmentFee.Checked = True Then
            lblSchoolEnrolmentFee.Visible = False
            curSchoolEnrolmentFee.Visible = False
            txtSchoolEnrolmentText.Visible = False
            lblSchoolEnrolmentText.Visible = False
        Else
            lblSchoolEnrolmentFee.Visible = True
            curSchoolEnrolmentFee.Visible = True
            txtSchoolEnrolmentText.Visible = True
            lblSchoolEnrolmentText.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same show/hide rule as the school and centre handlers, applied to the general enrolment fee
    ''' and its text.
    ''' </summary>
    Private Sub rbGeneralNoEnrolmentFee_CheckedChanged(sender As Object, e As EventArgs) Handles rbGeneralNoEnrolmentFee.CheckedChanged
        If rbGeneralNoEnrolmentFee.Checked = True Then
            lblGeneralEnrolmentFee.Visible = False
            curGeneralEnrolmentFee.Visible = False
            txtGeneralEnrolmentText.Visible = False
            lblGeneralEnrolmentText.Visible = False
        Else
            lblGeneralEnrolmentFee.Visible = True
            curGeneralEnrolmentFee.Visible = True
            txtGeneralEnrolmentText.Visible = True
            lblGeneralEnrolmentText.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The method name differs from the control's name; the Handles clause binds it to
    ''' rbSubNoEnrolmentFee, so renaming either one means updating that clause. The visibility rule
    ''' matches the other enrolment-fee handlers.
    ''' </summary>
    Private Sub rbSubscriptionNoEnrolmentFee_CheckedChanged(sender As Object, e As EventArgs) Handles rbSubNoEnrolmentFee.CheckedChanged
        If rbSubNoEnrolmentFee.Checked = True Then
            lblSubscriptionEnrolmentFee.Visible = False
            curSubscriptionEnrolmentFee.Visible = False
            txtSubscriptionEnrolmentText.Visible = False
            lblSubscriptionEnrolmentText.Visible = False
        Else
            lblSubscriptionEnrolmentFee.Visible = True
            curSubscriptionEnrolmentFee.Visible = True
            txtSubscriptionEnrolmentText.Visible = True
            lblSubscriptionEnrolmentText.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Group enrolment version of the same rule. lblEnrolmentText and lblGroupEnrolmentFee hide and
    ''' show together with curGroupEnrolmentFee and txtGroupEnrolmentText.
    ''' </summary>
    Private Sub rbENoEnrolmentFee_CheckedChanged(sender As Object, e As EventArgs) Handles rbENoEnrolmentFee.CheckedChanged
        If rbENoEnrolmentFee.Checked = True Then
            lblEnrolmentText.Visible = False
            curGroupEnrolmentFee.Visible = False
            txtGroupEnrolmentText.Visible = False
            lblGroupEnrolmentFee.Visible = False
        Else
            lblEnrolmentText.Visible = True
            curGroupEnrolmentFee.Visible = True
            txtGroupEnrolmentText.Visible = True
            lblGroupEnrolmentFee.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the box loses focus and passes validation, and rewrites whatever the user typed
    ''' into one standard form. Val reads digits up to the first character it cannot parse and
    ''' returns 0 for empty or non-numeric text. For example "abc" becomes 0 and "1,000" becomes 1,
    ''' because the comma stops Val. Assigning Text raises TextChanged when the text actually
    ''' changes, so a reformat also reaches FormDataChanged through the handler wired in
    ''' AddHandlers.
    ''' </summary>
    Private Sub txtFirstDiscount_Validated(sender As Object, e As EventArgs) Handles txtFirstDiscount.Validated

        ' The mode is read from rbDiscountAmount alone, so both percentage mode and no-discount
        ' mode fall to the percentage branch.
        If rbDiscountAmount.Checked = True Then
            ' A leading pound sign is dropped before Val, which would otherwise return 0. For
            ' example "£12.5" gives Mid "12.5", Val 12.5, and Format with "Currency" then produces
            ' "£12.50" under a UK culture. The symbol and decimal places come from the current
            ' culture. A box holding only "£" gives an empty string and so a value of 0.
            If txtFirstDiscount.Text.StartsWith("£") Then
                txtFirstDiscount.Text = Format(Val(Mid(txtFirstDiscount.Text, 2)), "Currency")
            Else
                ' Input with no symbol is formatted the same way, so "12.5" also becomes the
                ' culture's currency form of 12.5.
                txtFirstDiscount.Text = Format(Val(txtFirstDiscount.Text), "Currency")
            End If
        Else
            ' EndsWith guarantees at least one character, so Length - 1 never goes negative. For
            ' example "7.5%" loses its last character, giving "7.5", then Val 7.5, and Format
            ' "0.00" with "%" appended gives "7.50%".
            If txtFirstDiscount.Text.EndsWith("%") Then
                txtFirstDiscount.Text = Format(Val(txtFirstDiscount.Text.Substring(0, txtFirstDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                ' Text without a percent sign gets one added, so "12" becomes "12.00%" and an
                ' empty box becomes "0.00%". A currency string left over from amount mode, such as
                ' "£5.00", starts with a character Val cannot read and becomes "0.00%".
                txtFirstDiscount.Text = Format(Val(txtFirstDiscount.Text), "0.00") & "%"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the same currency or percentage normalisation as txtFirstDiscount_Validated to the
    ''' second discount box, with the same Val and culture rules.
    ''' </summary>
    Private Sub txtSecondDiscount_Validated(sender As Object, e As EventArgs) Handles txtSecondDiscount.Validated

        If rbDiscountAmount.Checked = True Then
            If txtSecondDiscount.Text.StartsWith("£") Then
                txtSecondDiscount.Text = Format(Val(Mid(txtSecondDiscount.Text, 2)), "Currency")
            Else
                txtSecondDiscount.Text = Format(Val(txtSecondDiscount.Text), "Currency")
            End If
        Else
            ' As with the first box, "10%" becomes "10.00%" and "10" also becomes "10.00%".
            If txtSecondDiscount.Text.EndsWith("%") Then
                txtSecondDiscount.Text = Format(Val(txtSecondDiscount.Text.Substring(0, txtSecondDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                txtSecondDiscount.Text = Format(Val(txtSecondDiscount.Text), "0.00") & "%"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Third discount box, normalised by the same rules. A change to the format must be made in all
    ''' three Validated handlers to keep the boxes consistent.
    ''' </summary>
    Private Sub txtThirdDiscount_Validated(sender As Object, e As EventArgs) Handles txtThirdDiscount.Validated

        If rbDiscountAmount.Checked = True Then
            If txtThirdDiscount.Text.StartsWith("£") Then
                txtThirdDiscount.Text = Format(Val(Mid(txtThirdDiscount.Text, 2)), "Currency")
            Else
                txtThirdDiscount.Text = Format(Val(txtThirdDiscount.Text), "Currency")
            End If
        Else
            ' Drops the trailing percent sign before Val, so "3.333%" becomes 3.333 and then
            ' "3.33%" after rounding to two places.
            If txtThirdDiscount.Text.EndsWith("%") Then
                txtThirdDiscount.Text = Format(Val(txtThirdDiscount.Text.Substring(0, txtThirdDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                txtThirdDiscount.Text = Format(Val(txtThirdDiscount.Text), "0.00") & "%"
            End If
        End If

    End Sub

End Class
