' Supplies Entity Framework, through its EntityViewContainer base type, with query views: each
' view pairs a container-qualified entity-set name with Entity SQL text that rebuilds that set's
' entities from one store table. The four functions build views for tblParameterFinances,
' tblGovAppointments, tblGovApptPositions and tblEventDelegates. Each view has the same shape: an
' inner SELECT renames every store column with a "<type>_" prefix and adds a constant True column,
' and an outer SELECT VALUE passes the renamed columns to the entity type's constructor. None of
' the functions reads or writes shared state, so they can be called in any order and each call
' builds a fresh string. The first function assembles its text with a StringBuilder and the others
' with one concatenated expression, but the resulting text has the same form.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Returns the view for the tblParameterFinances set. The key and the type constructed
        ''' inside the text belong together. Renaming the set, the entity type or the store table in
        ''' the model therefore means editing the key, the "[Models.tblParameterFinance]"
        ''' constructor name and the FROM target together.
        ''' </summary>
        Private Function GetView432() As KeyValuePair(Of String, String)
            ' KeyValuePair is a structure, so this variable starts as the default pair with
            ' Nothing for both key and value. It holds no real data until the assignment just
            ' before the return.
            Dim result As KeyValuePair(Of String, String)
            ' The capacity only reserves room for 17950 characters so that the long run of appends
            ' below need not keep reallocating. If the text grows past it, the builder enlarges
            ' itself, and the capacity has no effect on the returned string.
            Dim builder As New System.Text.StringBuilder(17950)
            ' Each piece begins with vbCrLf, so the text starts with a line break and each clause
            ' sits on its own line. This matters here: "--" opens an Entity SQL comment that runs
            ' to the end of the line. The line break at the start of the next piece is what ends
            ' the comment; without it, everything after the comment would be swallowed and the
            ' query would be empty.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblParameterFinances")
            ' An Entity SQL entity constructor takes one argument per property of
            ' Models.tblParameterFinance, in the type's declared property order, so this list must
            ' match the model's properties in both count and order. Each T1 name must also equal
            ' an alias produced by the inner SELECT. For example, a new property X placed between
            ' two existing ones needs T1.tblParameterFinance_X at the same position here, plus a
            ' "T.X AS tblParameterFinance_X, " piece in the inner SELECT.
            builder.Append(vbCrLf & "        [Models.tblParameterFinance](T1.tblParameterFinance_ID, T1.tblParameterFinance_GeneralEnrolmentFeeType, T1.tblParameterFinance_GeneralEnrolmentFee, T1.tblParameterFinance_GeneralEnrolmentText, T1.tblParameterFinance_GeneralEnrolmentRemission, T1.tblParameterFinance_SchoolCharge, T1.tblParameterFinance_SchoolEnrolmentFeeType, T1.tblParameterFinance_SchoolEnrolmentFee, T1.tblParameterFinance_SchoolEnrolmentText, T1.tblParameterFinance_SchoolEnrolmentRemission, T1.tblParameterFinance_School1Discount, T1.tblParameterFinance_School2Discount, T1.tblParameterFinance_School3Discount, T1.tblParameterFinance_School4Discount, T1.tblParameterFinance_SchoolXDiscount, T1.tblParameterFinance_CentreCharge, T1.tblParameterFinance_CentreEnrolmentFeeType, T1.tblParameterFinance_CentreEnrolmentFee, T1.tblParameterFinance_CentreEnrolmentText, T1.tblParameterFinance_CentreEnrolmentRemission, T1.tblParameterFinance_Centre1Discount, T1.tblParameterFinance_Centre2Discount, T1.tblParameterFinance_Centre3Discount, T1.tblParameterFinance_Centre4Discount, T1.tblParameterFinance_CentreXDiscount, T1.tblParameterFinance_GroupCharge, T1.tblParameterFinance_GroupEnrolmentFeeType, T1.tblParameterFinance_GroupEnrolmentFee, T1.tblParameterFinance_GroupEnrolmentText, T1.tblParameterFinance_GroupEnrolmentRemission, T1.tblParameterFinance_Group1Discount, T1.tblParameterFinance_Group2Discount, T1.tblParameterFinance_Group3Discount, T1.tblParameterFinance_Group4Discount, T1.tblParameterFinance_GroupXDiscount, T1.tblParameterFinance_SiblingDiscountType, T1.tblParameterFinance_SubscriptionEnrolmentFeeType, T1.tblParameterFinance_SubscriptionEnrolmentFee, T1.tblParameterFinance_SubscriptionEnrolmentText, T1.tblParameterFinance_SubscriptionEnrolmentRemission, T1.tblParameterFinance_SubscriptionCharge, T1.tblParameterFinance_Subscription1Discount, T1.tblParameterFinance_Subscription2Discount, T1.tblParameterFinance_Subscription3Discount, T1.tblParameterFinance_Subscription4Discount, T1.tblParameterFinance_SubscriptionXDiscount, T1.tblParameterFinance_Sibling1Discount, T1.tblParameterFinance_Sibling2Discount, T1.tblParameterFinance_Sibling3Discount, T1.tblParameterFinance_Sibling4Discount, T1.tblParameterFinance_SiblingXDiscount, T1.tblParameterFinance_SiblingDiscountApplyToSchoolTuition, T1.tblParameterFinance_SiblingDiscountApplyToCentreTuition, T1.tblParameterFinance_SiblingDiscountApplyToGroupMembership, T1.tblParameterFinance_SiblingDiscountApplyToResourceHire, T1.tblParameterFinance_SiblingDiscountApplyToSubscription, T1.tblParameterFinance_DebtLetterCount, T1.tblParameterFinance_DebtLetter1Days, T1.tblParameterFinance_DebtLetter2Days, T1.tblParameterFinance_DebtLetter3Days, T1.tblParameterFinance_DebtLetter4Days, T1.tblParameterFinance_DebtLetterLevel, T1.tblParameterFinance_Minlettervalue, T1.tblParameterFinance_Minletterprogressvalue, T1.tblParameterFinance_TeacherDebtLetters, T1.tblParameterFinance_SchoolDebtLetters, T1.tblParameterFinance_TeacherSchoolLetterNo, T1.tblParameterFinance_IncludeFullRemissionPupilsInLetters, T1.tblParameterFinance_SchoolInvoiceTitle, T1.tblParameterFinance_DirectInvoiceTitle, T1.tblParameterFinance_ApplyVatToSchools, T1.tblParameterFinance_ApplyVatToAdults, T1.tblParameterFinance_ApplyVatToPayers, T1.tblParameterFinance_ApplyVatToJuniors, T1.tblParameterFinance_DefaultVatRate, T1.tblParameterFinance_VATCode, T1.tblParameterFinance_FinancialControllerTitle, T1.tblParameterFinance_FinancialControllerFirstName, T1.tblParameterFinance_FinancialControllerLastName, T1.tblParameterFinance_IncRemissionLinesOnParentInvoice, T1.tblParameterFinance_IncRefIDOnParentInvoice, T1.tblParameterFinance_IncSerialNoOnParentInvoice, T1.tblParameterFinance_IncTeacherOnParentInvoice, T1.tblParameterFinance_incTeacherNameOnSchoolInvoices, T1.tblParameterFinance_incNonDeliveredZeroChargeItemsOnSchoolInvoices, T1.tblParameterFinance_IncRefIdOnSchoolBilling, T1.tblParameterFinance_IncSerialNoOnSchoolBilling, T1.tblParameterFinance_PaymentPeriod, T1.tblParameterFinance_AllowNegativePostings, T1.tblParameterFinance_ManualDebtorAccountNo, T1.tblParameterFinance_RequireCreditAuthorisation, T1.tblParameterFinance_IncludeAdultsInSiblingDiscount, T1.tblParameterFinance_SiblingDiscountApplyIfMultiActivityDiscount, T1.tblParameterFinance_WriteOffExpenseCode, T1.tblParameterFinance_CalculateRemissionBeforeSubsidy, T1.tblParameterFinance_ShowSubscriptionPaidItemsOnInvoice, T1.tblParameterFinance_PayerInvoiceMethodsAdjustment, T1.tblParameterFinance_PayerLatePaymentSurcharge, T1.tblParameterFinance_PayerLatePaymentPeriod, T1.tblParameterFinance_CreateInvoiceWithApplication, T1.tblParameterFinance_PrintApplicationInvoice, T1.tblParameterFinance_UseCreditReasons, T1.tblParameterFinance_LateStartDiscount, T1.tblParameterFinance_EarlyFinishDiscount, T1.tblParameterFinance_UseInvoiceSets, T1.tblParameterFinance_UseActivityRateRules, T1.tblParameterFinance_UseActivityRateLedgerCode, T1.tblParameterFinance_UseTuitionCredit, T1.tblParameterFinance_GroupFundingSource, T1.tblParameterFinance_SchoolMinLetterValue, T1.tblParameterFinance_SchoolMinLetterProgressValue, T1.tblParameterFinance_SchoolDebtLetterCount, T1.tblParameterFinance_SchoolDebtLetter1Days, T1.tblParameterFinance_SchoolDebtLetter2Days, T1.tblParameterFinance_SchoolDebtLetter3Days, T1.tblParameterFinance_SchoolDebtLetter4Days, T1.tblParameterFinance_UseDetailedAllocation, T1.tblParameterFinance_BankID, T1.tblParameterFinance_DDLedgerCodeID, T1.tblParameterFinance_DDDepartment, T1.tblParameterFinance_DDBillingType, T1.tblParameterFinance_SubscriptionFundingSource, T1.tblParameterFinance_DefaultDebtorAccountNo, T1.tblParameterFinance_UseDirectDebit, T1.tblParameterFinance_UseAlternateDDRate, T1.tblParameterFinance_UseFundingShortDsc, T1.tblParameterFinance_UseActivityRasteShortDsc, T1.tblParameterFinance_OverallHighestCharge, T1.tblParameterFinance_GroupNoOfFreeTerms, T1.tblParameterFinance_UseSubjectOnParentInvoice, T1.tblParameterFinance_IncVenueOnParentInvoice, T1.tblParameterFinance_UseExternalDebt, T1.tblParameterFinance_HideLookedAfterChildNamesOnInvoices, T1.tblParameterFinance_BillByResourceRequirement, T1.tblParameterFinance_DefaultLedgerCodeForHires, T1.tblParameterFinance_SchoolFunding, T1.tblParameterFinance_CentreFunding, T1.tblParameterFinance_IncPupilNamesOnSubsidy)")
            ' Opens the derived table that the outer query reads from. It is closed and named T1
            ' at the end, and the constructor arguments above are qualified with that name.
            builder.Append(vbCrLf & "    FROM (")
            ' This SELECT produces a row per store row, with every column renamed. Its aliases
            ' form the only link between the store columns and the constructor arguments.
            builder.Append(vbCrLf & "        SELECT ")
            ' Each alias is the store column name prefixed with "tblParameterFinance_", so the
            ' column ID becomes tblParameterFinance_ID. Every piece ends with a comma and a space,
            ' and the following piece supplies the line break. The inner SELECT carries 138
            ' aliased columns in this form, from ID through IncPupilNamesOnSubsidy.
            builder.Append(vbCrLf & "            T.ID AS tblParameterFinance_ID, ")
            ' The order of columns in this inner SELECT carries no meaning of its own, because the
            ' constructor picks each value by its T1 alias. Only the argument order in the
            ' constructor list has to follow the entity type.
            builder.Append(vbCrLf & "            T.GeneralEnrolmentFeeType AS tblParameterFinance_GeneralEnrolmentFeeType, ")
            builder.Append(vbCrLf & "            T.GeneralEnrolmentFee AS tblParameterFinance_GeneralEnrolmentFee, ")
            builder.Append(vbCrLf & "            T.GeneralEnrolmentText AS tblParameterFinance_GeneralEnrolmentText, ")
            builder.Append(vbCrLf & "            T.GeneralEnrolmentRemission AS tblParameterFinance_GeneralEnrolmentRemission, ")
            builder.Append(vbCrLf & "            T.SchoolCharge AS tblParameterFinance_SchoolCharge, ")
            builder.Append(vbCrLf & "            T.SchoolEnrolmentFeeType AS tblParameterFinance_SchoolEnrolmentFeeType, ")
            builder.Append(vbCrLf & "            T.SchoolEnrolmentFee AS tblParameterFinance_SchoolEnrolmentFee, ")
            builder.Append(vbCrLf & "            T.SchoolEnrolmentText AS tblParameterFinance_SchoolEnrolmentText, ")
            builder.Append(vbCrLf & "            T.SchoolEnrolmentRemission AS tblParameterFinance_SchoolEnrolmentRemission, ")
            builder.Append(vbCrLf & "            T.School1Discount AS tblParameterFinance_School1Discount, ")
            builder.Append(vbCrLf & "            T.School2Discount AS tblParameterFinance_School2Discount, ")
            builder.Append(vbCrLf & "            T.School3Discount AS tblParameterFinance_School3Discount, ")
            builder.Append(vbCrLf & "            T.School4Discount AS tblParameterFinance_School4Discount, ")
            builder.Append(vbCrLf & "            T.SchoolXDiscount AS tblParameterFinance_SchoolXDiscount, ")
            builder.Append(vbCrLf & "            T.CentreCharge AS tblParameterFinance_CentreCharge, ")
            builder.Append(vbCrLf & "            T.CentreEnrolmentFeeType AS tblParameterFinance_CentreEnrolmentFeeType, ")
            builder.Append(vbCrLf & "            T.CentreEnrolmentFee AS tblParameterFinance_CentreEnrolmentFee, ")
            builder.Append(vbCrLf & "            T.CentreEnrolmentText AS tblParameterFinance_CentreEnrolmentText, ")
            builder.Append(vbCrLf & "            T.CentreEnrolmentRemission AS tblParameterFinance_CentreEnrolmentRemission, ")
            builder.Append(vbCrLf & "            T.Centre1Discount AS tblParameterFinance_Centre1Discount, ")
            builder.Append(vbCrLf & "            T.Centre2Discount AS tblParameterFinance_Centre2Discount, ")
            builder.Append(vbCrLf & "            T.Centre3Discount AS tblParameterFinance_Centre3Discount, ")
            builder.Append(vbCrLf & "            T.Centre4Discount AS tblParameterFinance_Centre4Discount, ")
            builder.Append(vbCrLf & "            T.CentreXDiscount AS tblParameterFinance_CentreXDiscount, ")
            builder.Append(vbCrLf & "            T.GroupCharge AS tblParameterFinance_GroupCharge, ")
            builder.Append(vbCrLf & "            T.GroupEnrolmentFeeType AS tblParameterFinance_GroupEnrolmentFeeType, ")
            builder.Append(vbCrLf & "            T.GroupEnrolmentFee AS tblParameterFinance_GroupEnrolmentFee, ")
            builder.Append(vbCrLf & "            T.GroupEnrolmentText AS tblParameterFinance_GroupEnrolmentText, ")
            builder.Append(vbCrLf & "            T.GroupEnrolmentRemission AS tblParameterFinance_GroupEnrolmentRemission, ")
            builder.Append(vbCrLf & "            T.Group1Discount AS tblParameterFinance_Group1Discount, ")
            builder.Append(vbCrLf & "            T.Group2Discount AS tblParameterFinance_Group2Discount, ")
            builder.Append(vbCrLf & "            T.Group3Discount AS tblParameterFinance_Group3Discount, ")
            builder.Append(vbCrLf & "            T.Group4Discount AS tblParameterFinance_Group4Discount, ")
            builder.Append(vbCrLf & "            T.GroupXDiscount AS tblParameterFinance_GroupXDiscount, ")
            ' A store column that is not listed in this SELECT is not available to the
            ' constructor. A new property therefore needs both a piece here and an argument in the
            ' constructor list, or the view fails to match the type.
            builder.Append(vbCrLf & "            T.SiblingDiscountType AS tblParameterFinance_SiblingDiscountType, ")
            builder.Append(vbCrLf & "            T.SubscriptionEnrolmentFeeType AS tblParameterFinance_SubscriptionEnrolmentFeeType, ")
            builder.Append(vbCrLf & "            T.SubscriptionEnrolmentFee AS tblParameterFinance_SubscriptionEnrolmentFee, ")
            builder.Append(vbCrLf & "            T.SubscriptionEnrolmentText AS tblParameterFinance_SubscriptionEnrolmentText, ")
            builder.Append(vbCrLf & "            T.SubscriptionEnrolmentRemission AS tblParameterFinance_SubscriptionEnrolmentRemission, ")
            builder.Append(vbCrLf & "            T.SubscriptionCharge AS tblParameterFinance_SubscriptionCharge, ")
            builder.Append(vbCrLf & "            T.Subscription1Discount AS tblParameterFinance_Subscription1Discount, ")
            builder.Append(vbCrLf & "            T.Subscription2Discount AS tblParameterFinance_Subscription2Discount, ")
            builder.Append(vbCrLf & "            T.Subscription3Discount AS tblParameterFinance_Subscription3Discount, ")
            builder.Append(vbCrLf & "            T.Subscription4Discount AS tblParameterFinance_Subscription4Discount, ")
            builder.Append(vbCrLf & "            T.SubscriptionXDiscount AS tblParameterFinance_SubscriptionXDiscount, ")
            builder.Append(vbCrLf & "            T.Sibling1Discount AS tblParameterFinance_Sibling1Discount, ")
            builder.Append(vbCrLf & "            T.Sibling2Discount AS tblParameterFinance_Sibling2Discount, ")
            builder.Append(vbCrLf & "            T.Sibling3Discount AS tblParameterFinance_Sibling3Discount, ")
            builder.Append(vbCrLf & "            T.Sibling4Discount AS tblParameterFinance_Sibling4Discount, ")
            builder.Append(vbCrLf & "            T.SiblingXDiscount AS tblParameterFinance_SiblingXDiscount, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyToSchoolTuition AS tblParameterFinance_SiblingDiscountApplyToSchoolTuition, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyToCentreTuition AS tblParameterFinance_SiblingDiscountApplyToCentreTuition, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyToGroupMembership AS tblParameterFinance_SiblingDiscountApplyToGroupMembership, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyToResourceHire AS tblParameterFinance_SiblingDiscountApplyToResourceHire, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyToSubscription AS tblParameterFinance_SiblingDiscountApplyToSubscription, ")
            ' Values pass through unchanged: the view applies no conversion, default or range
            ' check, so a NULL or out-of-range value in the store arrives in the entity exactly as
            ' stored. Rules on counts such as DebtLetterCount are not enforced in this text.
            builder.Append(vbCrLf & "            T.DebtLetterCount AS tblParameterFinance_DebtLetterCount, ")
            builder.Append(vbCrLf & "            T.DebtLetter1Days AS tblParameterFinance_DebtLetter1Days, ")
            builder.Append(vbCrLf & "            T.DebtLetter2Days AS tblParameterFinance_DebtLetter2Days, ")
            builder.Append(vbCrLf & "            T.DebtLetter3Days AS tblParameterFinance_DebtLetter3Days, ")
            builder.Append(vbCrLf & "            T.DebtLetter4Days AS tblParameterFinance_DebtLetter4Days, ")
            builder.Append(vbCrLf & "            T.DebtLetterLevel AS tblParameterFinance_DebtLetterLevel, ")
            builder.Append(vbCrLf & "            T.Minlettervalue AS tblParameterFinance_Minlettervalue, ")
            builder.Append(vbCrLf & "            T.Minletterprogressvalue AS tblParameterFinance_Minletterprogressvalue, ")
            builder.Append(vbCrLf & "            T.TeacherDebtLetters AS tblParameterFinance_TeacherDebtLetters, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetters AS tblParameterFinance_SchoolDebtLetters, ")
            builder.Append(vbCrLf & "            T.TeacherSchoolLetterNo AS tblParameterFinance_TeacherSchoolLetterNo, ")
            builder.Append(vbCrLf & "            T.IncludeFullRemissionPupilsInLetters AS tblParameterFinance_IncludeFullRemissionPupilsInLetters, ")
            builder.Append(vbCrLf & "            T.SchoolInvoiceTitle AS tblParameterFinance_SchoolInvoiceTitle, ")
            builder.Append(vbCrLf & "            T.DirectInvoiceTitle AS tblParameterFinance_DirectInvoiceTitle, ")
            builder.Append(vbCrLf & "            T.ApplyVatToSchools AS tblParameterFinance_ApplyVatToSchools, ")
            builder.Append(vbCrLf & "            T.ApplyVatToAdults AS tblParameterFinance_ApplyVatToAdults, ")
            builder.Append(vbCrLf & "            T.ApplyVatToPayers AS tblParameterFinance_ApplyVatToPayers, ")
            builder.Append(vbCrLf & "            T.ApplyVatToJuniors AS tblParameterFinance_ApplyVatToJuniors, ")
            ' Numeric columns like this one keep their store type through the alias. The entity
            ' property must accept that type, or the mapping will not validate when the view is
            ' loaded.
            builder.Append(vbCrLf & "            T.DefaultVatRate AS tblParameterFinance_DefaultVatRate, ")
            builder.Append(vbCrLf & "            T.VATCode AS tblParameterFinance_VATCode, ")
            builder.Append(vbCrLf & "            T.FinancialControllerTitle AS tblParameterFinance_FinancialControllerTitle, ")
            builder.Append(vbCrLf & "            T.FinancialControllerFirstName AS tblParameterFinance_FinancialControllerFirstName, ")
            builder.Append(vbCrLf & "            T.FinancialControllerLastName AS tblParameterFinance_FinancialControllerLastName, ")
            builder.Append(vbCrLf & "            T.IncRemissionLinesOnParentInvoice AS tblParameterFinance_IncRemissionLinesOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.IncRefIDOnParentInvoice AS tblParameterFinance_IncRefIDOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.IncSerialNoOnParentInvoice AS tblParameterFinance_IncSerialNoOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.IncTeacherOnParentInvoice AS tblParameterFinance_IncTeacherOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.incTeacherNameOnSchoolInvoices AS tblParameterFinance_incTeacherNameOnSchoolInvoices, ")
            builder.Append(vbCrLf & "            T.incNonDeliveredZeroChargeItemsOnSchoolInvoices AS tblParameterFinance_incNonDeliveredZeroChargeItemsOnSchoolInvoices, ")
            builder.Append(vbCrLf & "            T.IncRefIdOnSchoolBilling AS tblParameterFinance_IncRefIdOnSchoolBilling, ")
            builder.Append(vbCrLf & "            T.IncSerialNoOnSchoolBilling AS tblParameterFinance_IncSerialNoOnSchoolBilling, ")
            builder.Append(vbCrLf & "            T.PaymentPeriod AS tblParameterFinance_PaymentPeriod, ")
            builder.Append(vbCrLf & "            T.AllowNegativePostings AS tblParameterFinance_AllowNegativePostings, ")
            builder.Append(vbCrLf & "            T.ManualDebtorAccountNo AS tblParameterFinance_ManualDebtorAccountNo, ")
            builder.Append(vbCrLf & "            T.RequireCreditAuthorisation AS tblParameterFinance_RequireCreditAuthorisation, ")
            builder.Append(vbCrLf & "            T.IncludeAdultsInSiblingDiscount AS tblParameterFinance_IncludeAdultsInSiblingDiscount, ")
            builder.Append(vbCrLf & "            T.SiblingDiscountApplyIfMultiActivityDiscount AS tblParameterFinance_SiblingDiscountApplyIfMultiActivityDiscount, ")
            builder.Append(vbCrLf & "            T.WriteOffExpenseCode AS tblParameterFinance_WriteOffExpenseCode, ")
            builder.Append(vbCrLf & "            T.CalculateRemissionBeforeSubsidy AS tblParameterFinance_CalculateRemissionBeforeSubsidy, ")
            builder.Append(vbCrLf & "            T.ShowSubscriptionPaidItemsOnInvoice AS tblParameterFinance_ShowSubscriptionPaidItemsOnInvoice, ")
            builder.Append(vbCrLf & "            T.PayerInvoiceMethodsAdjustment AS tblParameterFinance_PayerInvoiceMethodsAdjustment, ")
            builder.Append(vbCrLf & "            T.PayerLatePaymentSurcharge AS tblParameterFinance_PayerLatePaymentSurcharge, ")
            builder.Append(vbCrLf & "            T.PayerLatePaymentPeriod AS tblParameterFinance_PayerLatePaymentPeriod, ")
            builder.Append(vbCrLf & "            T.CreateInvoiceWithApplication AS tblParameterFinance_CreateInvoiceWithApplication, ")
            builder.Append(vbCrLf & "            T.PrintApplicationInvoice AS tblParameterFinance_PrintApplicationInvoice, ")
            builder.Append(vbCrLf & "            T.UseCreditReasons AS tblParameterFinance_UseCreditReasons, ")
            builder.Append(vbCrLf & "            T.LateStartDiscount AS tblParameterFinance_LateStartDiscount, ")
            builder.Append(vbCrLf & "            T.EarlyFinishDiscount AS tblParameterFinance_EarlyFinishDiscount, ")
            builder.Append(vbCrLf & "            T.UseInvoiceSets AS tblParameterFinance_UseInvoiceSets, ")
            builder.Append(vbCrLf & "            T.UseActivityRateRules AS tblParameterFinance_UseActivityRateRules, ")
            builder.Append(vbCrLf & "            T.UseActivityRateLedgerCode AS tblParameterFinance_UseActivityRateLedgerCode, ")
            builder.Append(vbCrLf & "            T.UseTuitionCredit AS tblParameterFinance_UseTuitionCredit, ")
            builder.Append(vbCrLf & "            T.GroupFundingSource AS tblParameterFinance_GroupFundingSource, ")
            builder.Append(vbCrLf & "            T.SchoolMinLetterValue AS tblParameterFinance_SchoolMinLetterValue, ")
            builder.Append(vbCrLf & "            T.SchoolMinLetterProgressValue AS tblParameterFinance_SchoolMinLetterProgressValue, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetterCount AS tblParameterFinance_SchoolDebtLetterCount, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetter1Days AS tblParameterFinance_SchoolDebtLetter1Days, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetter2Days AS tblParameterFinance_SchoolDebtLetter2Days, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetter3Days AS tblParameterFinance_SchoolDebtLetter3Days, ")
            builder.Append(vbCrLf & "            T.SchoolDebtLetter4Days AS tblParameterFinance_SchoolDebtLetter4Days, ")
            builder.Append(vbCrLf & "            T.UseDetailedAllocation AS tblParameterFinance_UseDetailedAllocation, ")
            builder.Append(vbCrLf & "            T.BankID AS tblParameterFinance_BankID, ")
            builder.Append(vbCrLf & "            T.DDLedgerCodeID AS tblParameterFinance_DDLedgerCodeID, ")
            builder.Append(vbCrLf & "            T.DDDepartment AS tblParameterFinance_DDDepartment, ")
            builder.Append(vbCrLf & "            T.DDBillingType AS tblParameterFinance_DDBillingType, ")
            builder.Append(vbCrLf & "            T.SubscriptionFundingSource AS tblParameterFinance_SubscriptionFundingSource, ")
            builder.Append(vbCrLf & "            T.DefaultDebtorAccountNo AS tblParameterFinance_DefaultDebtorAccountNo, ")
            builder.Append(vbCrLf & "            T.UseDirectDebit AS tblParameterFinance_UseDirectDebit, ")
            builder.Append(vbCrLf & "            T.UseAlternateDDRate AS tblParameterFinance_UseAlternateDDRate, ")
            builder.Append(vbCrLf & "            T.UseFundingShortDsc AS tblParameterFinance_UseFundingShortDsc, ")
            ' The store column, the alias and the constructor argument all use the spelling
            ' UseActivityRasteShortDsc. Changing it in one place without the other two breaks the
            ' alias match.
            builder.Append(vbCrLf & "            T.UseActivityRasteShortDsc AS tblParameterFinance_UseActivityRasteShortDsc, ")
            builder.Append(vbCrLf & "            T.OverallHighestCharge AS tblParameterFinance_OverallHighestCharge, ")
            builder.Append(vbCrLf & "            T.GroupNoOfFreeTerms AS tblParameterFinance_GroupNoOfFreeTerms, ")
            builder.Append(vbCrLf & "            T.UseSubjectOnParentInvoice AS tblParameterFinance_UseSubjectOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.IncVenueOnParentInvoice AS tblParameterFinance_IncVenueOnParentInvoice, ")
            builder.Append(vbCrLf & "            T.UseExternalDebt AS tblParameterFinance_UseExternalDebt, ")
            builder.Append(vbCrLf & "            T.HideLookedAfterChildNamesOnInvoices AS tblParameterFinance_HideLookedAfterChildNamesOnInvoices, ")
            builder.Append(vbCrLf & "            T.BillByResourceRequirement AS tblParameterFinance_BillByResourceRequirement, ")
            builder.Append(vbCrLf & "            T.DefaultLedgerCodeForHires AS tblParameterFinance_DefaultLedgerCodeForHires, ")
            builder.Append(vbCrLf & "            T.SchoolFunding AS tblParameterFinance_SchoolFunding, ")
            builder.Append(vbCrLf & "            T.CentreFunding AS tblParameterFinance_CentreFunding, ")
            ' This is the last real column, yet it still ends with a comma, because the constant
            ' column that follows closes the list.
            builder.Append(vbCrLf & "            T.IncPupilNamesOnSubsidy AS tblParameterFinance_IncPupilNamesOnSubsidy, ")
            ' The final select item has no trailing comma. New columns must go above it, each
            ' ending with ", ", or the list gains a missing or doubled comma. The value is the
            ' same constant True on every row, so it carries no data from the table.
            builder.Append(vbCrLf & "            True AS _from0")
            ' Reads the store-side table tblParameterFinance in ModelsStoreContainer under the
            ' alias T, which every "T." reference above points at. There is no WHERE clause or
            ' join, so each store row yields exactly one entity: 12 rows in the table give 12
            ' tblParameterFinance entities.
            builder.Append(vbCrLf & "        FROM ModelsStoreContainer.tblParameterFinance AS T")
            ' Closes the derived table and names it T1, the qualifier used by every constructor
            ' argument. Renaming this alias means renaming all T1 references in the constructor
            ' list too.
            builder.Append(vbCrLf & "    ) AS T1")
            ' The key is the set name qualified by the container name "Entities", and the value is
            ' the whole accumulated text, read out once by ToString. A fresh builder and string
            ' are made on every call.
            result = New KeyValuePair(Of String, String)("Entities.tblParameterFinances", builder.ToString)
            ' Returns the pair by value; the caller gets its own copy of the structure.
            Return result
        End Function
        ''' <summary>
        ''' Returns the view for the tblGovAppointments set. It follows the same pattern as the
        ''' first function, but its seven columns are joined in a single expression.
        ''' </summary>
        Private Function GetView433() As KeyValuePair(Of String, String)
            ' Declaration and initialisation share one statement, joined by " _" line
            ' continuations. All pieces are constants, so the value is one fixed string. The
            ' leading vbCrLf on each piece again ends the "--" comment and keeps the clauses on
            ' separate lines. The seven constructor arguments must follow the property order of
            ' Models.tblGovAppointment. Without a WHERE clause, each tblGovAppointment row becomes
            ' one entity.
            Dim result As KeyValuePair(Of String, String) = _
                New KeyValuePair(Of String, String)("Entities.tblGovAppointments", _
                                                    vbCrLf & "    SELECT VALUE -- Constructing tblGovAppointments" & _
                                                    vbCrLf & "        [Models.tblGovAppointment](T1.tblGovAppointment_GovAppointment, T1.tblGovAppointment_SchoolID, T1.tblGovAppointment_GovType, T1.tblGovAppointment_Governor, T1.tblGovAppointment_StartDate, T1.tblGovAppointment_EndDate, T1.tblGovAppointment_GovFinishReason)" & _
                                                    vbCrLf & "    FROM (" & _
                                                    vbCrLf & "        SELECT " & _
                                                    vbCrLf & "            T.GovAppointment AS tblGovAppointment_GovAppointment, " & _
                                                    vbCrLf & "            T.SchoolID AS tblGovAppointment_SchoolID, " & _
                                                    vbCrLf & "            T.GovType AS tblGovAppointment_GovType, " & _
                                                    vbCrLf & "            T.Governor AS tblGovAppointment_Governor, " & _
                                                    vbCrLf & "            T.StartDate AS tblGovAppointment_StartDate, " & _
                                                    vbCrLf & "            T.EndDate AS tblGovAppointment_EndDate, " & _
                                                    vbCrLf & "            T.GovFinishReason AS tblGovAppointment_GovFinishReason, " & _
                                                    vbCrLf & "            True AS _from0" & _
                                                    vbCrLf & "        FROM ModelsStoreContainer.tblGovAppointment AS T" & _
                                                    vbCrLf & "    ) AS T1")
            ' The same text is produced on every call; nothing here depends on input or state.
            Return result
        End Function
        ''' <summary>
        ''' Returns the view for the tblGovApptPositions set, built from five store columns in the
        ''' same one-expression form.
        ''' </summary>
        Private Function GetView434() As KeyValuePair(Of String, String)
            ' The names follow the pattern seen across all four views: the key uses the plural set
            ' name (tblGovApptPositions), while the constructor and the store table use the
            ' singular (tblGovApptPosition). The five constructor arguments, from
            ' GovApptPositionID to EndDate, must stay in the property order of
            ' Models.tblGovApptPosition. Each must also match an alias with the
            ' "tblGovApptPosition_" prefix below.
            Dim result As KeyValuePair(Of String, String) = _
                New KeyValuePair(Of String, String)("Entities.tblGovApptPositions", _
                                                    vbCrLf & "    SELECT VALUE -- Constructing tblGovApptPositions" & _
                                                    vbCrLf & "        [Models.tblGovApptPosition](T1.tblGovApptPosition_GovApptPositionID, T1.tblGovApptPosition_GovAppointmentID, T1.tblGovApptPosition_GovPositionID, T1.tblGovApptPosition_StartDate, T1.tblGovApptPosition_EndDate)" & _
                                                    vbCrLf & "    FROM (" & _
                                                    vbCrLf & "        SELECT " & _
                                                    vbCrLf & "            T.GovApptPositionID AS tblGovApptPosition_GovApptPositionID, " & _
                                                    vbCrLf & "            T.GovAppointmentID AS tblGovApptPosition_GovAppointmentID, " & _
                                                    vbCrLf & "            T.GovPositionID AS tblGovApptPosition_GovPositionID, " & _
                                                    vbCrLf & "            T.StartDate AS tblGovApptPosition_StartDate, " & _
                                                    vbCrLf & "            T.EndDate AS tblGovApptPosition_EndDate, " & _
                                                    vbCrLf & "            True AS _from0" & _
                                                    vbCrLf & "        FROM ModelsStoreContainer.tblGovApptPosition AS T" & _
                                                    vbCrLf & "    ) AS T1")
            ' Returns the fixed pair; there is no branch or failure path in this function.
            Return result
        End Function
        ''' <summary>
        ''' Returns the view for the tblEventDelegates set, the largest of the three
        ''' single-expression views, with thirteen columns.
        ''' </summary>
        Private Function GetView435() As KeyValuePair(Of String, String)
            ' The thirteen constructor arguments, from EventDelegate through Attended, map one to
            ' one onto the thirteen aliased columns below. Adding or removing a property of
            ' Models.tblEventDelegate needs matching edits in both lists, and the constant True
            ' column must stay last with no trailing comma. Every tblEventDelegate row becomes one
            ' entity, with values such as Charge and Status passed through unchanged.
            Dim result As KeyValuePair(Of String, String) = _
                New KeyValuePair(Of String, String)("Entities.tblEventDelegates", _
                                                    vbCrLf & "    SELECT VALUE -- Constructing tblEventDelegates" & _
                                                    vbCrLf & "        [Models.tblEventDelegate](T1.tblEventDelegate_EventDelegate, T1.tblEventDelegate_ContactID, T1.tblEventDelegate_EventSchedule, T1.tblEventDelegate_Payer, T1.tblEventDelegate_EventInterestSource, T1.tblEventDelegate_OtherInterestSource, T1.tblEventDelegate_DietaryNeeds, T1.tblEventDelegate_SpecialRequirements, T1.tblEventDelegate_Status, T1.tblEventDelegate_InvoiceTransID, T1.tblEventDelegate_Charge, T1.tblEventDelegate_OnlineApplicationLineID, T1.tblEventDelegate_Attended)" & _
                                                    vbCrLf & "    FROM (" & _
                                                    vbCrLf & "        SELECT " & _
                                                    vbCrLf & "            T.EventDelegate AS tblEventDelegate_EventDelegate, " & _
                                                    vbCrLf & "            T.ContactID AS tblEventDelegate_ContactID, " & _
                                                    vbCrLf & "            T.EventSchedule AS tblEventDelegate_EventSchedule, " & _
                                                    vbCrLf & "            T.Payer AS tblEventDelegate_Payer, " & _
                                                    vbCrLf & "            T.EventInterestSource AS tblEventDelegate_EventInterestSource, " & _
                                                    vbCrLf & "            T.OtherInterestSource AS tblEventDelegate_OtherInterestSource, " & _
                                                    vbCrLf & "            T.DietaryNeeds AS tblEventDelegate_DietaryNeeds, " & _
                                                    vbCrLf & "            T.SpecialRequirements AS tblEventDelegate_SpecialRequirements, " & _
                                                    vbCrLf & "            T.Status AS tblEventDelegate_Status, " & _
                                                    vbCrLf & "            T.InvoiceTransID AS tblEventDelegate_InvoiceTransID, " & _
                                                    vbCrLf & "            T.Charge AS tblEventDelegate_Charge, " & _
                                                    vbCrLf & "            T.OnlineApplicationLineID AS tblEventDelegate_OnlineApplicationLineID, " & _
                                                    vbCrLf & "            T.Attended AS tblEventDelegate_Attended, " & _
                                                    vbCrLf & "            True AS _from0" & _
                                                    vbCrLf & "        FROM ModelsStoreContainer.tblEventDelegate AS T" & _
                                                    vbCrLf & "    ) AS T1")
            ' Like the other functions, this returns a new pair on each call and keeps nothing
            ' between calls.
            Return result
        End Function
    End Class
End Namespace
