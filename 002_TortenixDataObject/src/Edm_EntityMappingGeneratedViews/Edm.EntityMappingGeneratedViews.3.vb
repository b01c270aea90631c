' Supplies mapping views to the System.Data.Mapping.EntityViewContainer base class, one per
' private function, each returned as a pair of a store-side set name and an Entity SQL query. No
' function keeps or shares state. Each builds its pair only from literals and vbCrLf, so repeated
' calls in any order give equal pairs. Every query has the same two-level shape. An inner SELECT
' reads one conceptual set under the alias T and renames each property with a table prefix, adding
' a constant column. An outer SELECT VALUE then passes those renamed columns, in order, to the
' store type's constructor to form one store row per entity.
Option Strict On
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' GetView197 returns one mapping view as a pair. The key names the store-side entity set
        ''' in ModelsStoreContainer, and the value is Entity SQL that builds each store row from the
        ''' conceptual set Entities.tblTeacherContractYearAllowances. Because the key and both set
        ''' names are plain strings, a rename in the model that is not repeated here is only
        ''' detected when the view is loaded, not at compile time. The view does not check the
        ''' copied values against each other, including MinutesPerYear against MinimumMinutes.
        ''' </summary>
        Private Function GetView197() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' KeyValuePair is a structure whose Key and Value are read-only, so this declaration
            ' holds a default pair with Nothing in both until the single assignment below replaces
            ' the whole pair. The key and the query cannot be set one at a time.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The vbCrLf after "-- Constructing tblTeacherContractYearAllowance" is required.
            ' Entity SQL treats "--" as a comment that runs to the end of the line, so without the
            ' break the constructor and the whole FROM clause would be commented out. The other
            ' line breaks only make the text readable. The six constructor arguments are
            ' positional. They must follow the declared property order of
            ' Models.Store.tblTeacherContractYearAllowance, so adding, removing or reordering a
            ' store column means changing this list in step.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherContractYearAllowance", vbCrLf & _
                    "    SELECT VALUE -- Constructing tblTeacherContractYearAllowance" & vbCrLf & _
                    "        [Models.Store.tblTeacherContractYearAllowance](T1.tblTeacherContractYearAllowance_TeacherContract, T1.tblTeacherContractYearAllowance_AcademicYear, T1.tblTeacherContractYearAllowance_Allowance, T1.tblTeacherContractYearAllowance_MinutesPerYear, T1.tblTeacherContractYearAllowance_MinimumMinutes, T1.tblTeacherContractYearAllowance_TeacherContractYearAllowance)" & vbCrLf & _
                    "    FROM (" & vbCrLf & _
                    "        SELECT " & vbCrLf & _
                    "            T.TeacherContract AS tblTeacherContractYearAllowance_TeacherContract, " & vbCrLf & _
                    "            T.AcademicYear AS tblTeacherContractYearAllowance_AcademicYear, " & vbCrLf & _
                    "            T.Allowance AS tblTeacherContractYearAllowance_Allowance, " & vbCrLf & _
                    "            T.MinutesPerYear AS tblTeacherContractYearAllowance_MinutesPerYear, " & vbCrLf & _
                    "            T.MinimumMinutes AS tblTeacherContractYearAllowance_MinimumMinutes, " & vbCrLf & _
                    "            T.TeacherContractYearAllowance AS tblTeacherContractYearAllowance_TeacherContractYearAllowance, " & vbCrLf & _
                    "            True AS _from0" & vbCrLf & _
                    "        FROM Entities.tblTeacherContractYearAllowances AS T" & vbCrLf & _
                    "    ) AS T1")
            ' The returned key carries the container prefix "ModelsStoreContainer." before the
            ' store set name. The query text starts with an empty line because of the leading
            ' vbCrLf. As a trace, the store row's fourth argument comes from T.MinutesPerYear. It
            ' is renamed to tblTeacherContractYearAllowance_MinutesPerYear in the inner SELECT and
            ' read back as T1.tblTeacherContractYearAllowance_MinutesPerYear in the constructor.
            Return result
        End Function

        ''' <summary>
        ''' GetView198 maps the store set tblEventAddOn from Entities.tblEventAddOns with a straight
        ''' one-to-one column copy. Price, Available and NoAvailable reach the store row exactly as
        ''' they are on the entity. The view adds no default, conversion or check for empty or zero
        ''' values.
        ''' </summary>
        Private Function GetView198() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Tracing one value through this view, an entity's Price is read as T.Price and
            ' renamed tblEventAddOn_Price. It is then passed as the fourth constructor argument,
            ' after EventAddOnID, EventSchedule and EventAddOnDsc. Swapping two entries in only
            ' one of the two lists would put a value into the wrong store property, or fail if the
            ' types differ.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner SELECT renames every column with a "tblEventAddOn_" prefix, and the outer
            ' constructor refers to those aliases. Renaming a column must therefore change both
            ' the AS clause and the matching T1 reference. The constant "True AS _from0" is
            ' projected for every row but is never passed to the constructor. With a single source
            ' set it carries the same value for every row.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventAddOn", vbCrLf & _
                    "    SELECT VALUE -- Constructing tblEventAddOn" & vbCrLf & _
                    "        [Models.Store.tblEventAddOn](T1.tblEventAddOn_EventAddOnID, T1.tblEventAddOn_EventSchedule, T1.tblEventAddOn_EventAddOnDsc, T1.tblEventAddOn_Price, T1.tblEventAddOn_Available, T1.tblEventAddOn_NoAvailable)" & vbCrLf & _
                    "    FROM (" & vbCrLf & _
                    "        SELECT " & vbCrLf & _
                    "            T.EventAddOnID AS tblEventAddOn_EventAddOnID, " & vbCrLf & _
                    "            T.EventSchedule AS tblEventAddOn_EventSchedule, " & vbCrLf & _
                    "            T.EventAddOnDsc AS tblEventAddOn_EventAddOnDsc, " & vbCrLf & _
                    "            T.Price AS tblEventAddOn_Price, " & vbCrLf & _
                    "            T.Available AS tblEventAddOn_Available, " & vbCrLf & _
                    "            T.NoAvailable AS tblEventAddOn_NoAvailable, " & vbCrLf & _
                    "            True AS _from0" & vbCrLf & _
                    "        FROM Entities.tblEventAddOns AS T" & vbCrLf & _
                    "    ) AS T1")
            ' The key names the store set in its singular form, tblEventAddOn, while the FROM
            ' clause reads the conceptual set in its plural form, tblEventAddOns. Each name
            ' belongs to its own side of the mapping, so neither may be copied over the other when
            ' editing.
            Return result
        End Function

        ''' <summary>
        ''' GetView199 maps the store set tblParameterFinance from the conceptual set
        ''' Entities.tblParameterFinances. It copies every column one to one, with no filter, join
        ''' or computed value. The constructor list and the inner SELECT must name the same columns
        ''' in the same order. A column present in one and absent from the other, or placed in a
        ''' different position, makes the view fail to match the store type. Column names are used
        ''' exactly as they stand, including their mixed case and spelling, because they must equal
        ''' the property names declared on the store and conceptual types.
        ''' </summary>
        Private Function GetView199() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The query is assembled through a StringBuilder and ToString, so the pair's value is
            ' a String built at call time from the constant pieces. The join rule can be checked
            ' on a split such as "_SiblingDiscoun" followed by "tType". The two pieces form
            ' T1.tblParameterFinance_SiblingDiscountType, which must equal the alias given to
            ' T.SiblingDiscountType in the inner SELECT. In both lists, ID comes first and
            ' GeneralEnrolmentFeeType second.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The whole query is one constant string, because vbCrLf is a constant and every other
            ' piece is a literal. Several pieces break in the middle of an identifier, such as
            ' "GeneralEnro" & "lmentFeeType", and they join with no separator. Any edit must keep
            ' each joined name whole. Adding a space or line break at one of these splits would
            ' produce two unknown names and fail when the view is parsed. The StringBuilder size
            ' is only a starting capacity. A longer text still appends correctly, so the number
            ' affects allocation and not the result.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblParameterFinance", (New System.Text.StringBuilder(17944)).Append(vbCrLf & _
                    "    SELECT VALUE -- Constructing tblParameterFinance" & vbCrLf & _
                    "        [Models.Store.tblParameterFinance](T1.tblParameterFinance_ID, T1.tblParameterFinance_GeneralEnro" & _
                    "lmentFeeType, T1.tblParameterFinance_GeneralEnrolmentFee, T1.tblParameterFinance" & _
                    "_GeneralEnrolmentText, T1.tblParameterFinance_GeneralEnrolmentRemission, T1.tblP" & _
                    "arameterFinance_SchoolCharge, T1.tblParameterFinance_SchoolEnrolmentFeeType, T1." & _
                    "tblParameterFinance_SchoolEnrolmentFee, T1.tblParameterFinance_SchoolEnrolmentTe" & _
                    "xt, T1.tblParameterFinance_SchoolEnrolmentRemission, T1.tblParameterFinance_Scho" & _
                    "ol1Discount, T1.tblParameterFinance_School2Discount, T1.tblParameterFinance_Scho" & _
                    "ol3Discount, T1.tblParameterFinance_School4Discount, T1.tblParameterFinance_Scho" & _
                    "olXDiscount, T1.tblParameterFinance_CentreCharge, T1.tblParameterFinance_CentreE" & _
                    "nrolmentFeeType, T1.tblParameterFinance_CentreEnrolmentFee, T1.tblParameterFinan" & _
                    "ce_CentreEnrolmentText, T1.tblParameterFinance_CentreEnrolmentRemission, T1.tblP" & _
                    "arameterFinance_Centre1Discount, T1.tblParameterFinance_Centre2Discount, T1.tblP" & _
                    "arameterFinance_Centre3Discount, T1.tblParameterFinance_Centre4Discount, T1.tblP" & _
                    "arameterFinance_CentreXDiscount, T1.tblParameterFinance_GroupCharge, T1.tblParam" & _
                    "eterFinance_GroupEnrolmentFeeType, T1.tblParameterFinance_GroupEnrolmentFee, T1." & _
                    "tblParameterFinance_GroupEnrolmentText, T1.tblParameterFinance_GroupEnrolmentRem" & _
                    "ission, T1.tblParameterFinance_Group1Discount, T1.tblParameterFinance_Group2Disc" & _
                    "ount, T1.tblParameterFinance_Group3Discount, T1.tblParameterFinance_Group4Discou" & _
                    "nt, T1.tblParameterFinance_GroupXDiscount, T1.tblParameterFinance_SiblingDiscoun" & _
                    "tType, T1.tblParameterFinance_SubscriptionEnrolmentFeeType, T1.tblParameterFinan" & _
                    "ce_SubscriptionEnrolmentFee, T1.tblParameterFinance_SubscriptionEnrolmentText, T" & _
                    "1.tblParameterFinance_SubscriptionEnrolmentRemission, T1.tblParameterFinance_Sub" & _
                    "scriptionCharge, T1.tblParameterFinance_Subscription1Discount, T1.tblParameterFi" & _
                    "nance_Subscription2Discount, T1.tblParameterFinance_Subscription3Discount, T1.tb" & _
                    "lParameterFinance_Subscription4Discount, T1.tblParameterFinance_SubscriptionXDis" & _
                    "count, T1.tblParameterFinance_Sibling1Discount, T1.tblParameterFinance_Sibling2D" & _
                    "iscount, T1.tblParameterFinance_Sibling3Discount, T1.tblParameterFinance_Sibling" & _
                    "4Discount, T1.tblParameterFinance_SiblingXDiscount, T1.tblParameterFinance_Sibli" & _
                    "ngDiscountApplyToSchoolTuition, T1.tblParameterFinance_SiblingDiscountApplyToCen" & _
                    "treTuition, T1.tblParameterFinance_SiblingDiscountApplyToGroupMembership, T1.tbl" & _
                    "ParameterFinance_SiblingDiscountApplyToResourceHire, T1.tblParameterFinance_Sibl" & _
                    "ingDiscountApplyToSubscription, T1.tblParameterFinance_DebtLetterCount, T1.tblPa" & _
                    "rameterFinance_DebtLetter1Days, T1.tblParameterFinance_DebtLetter2Days, T1.tblPa" & _
                    "rameterFinance_DebtLetter3Days, T1.tblParameterFinance_DebtLetter4Days, T1.tblPa" & _
                    "rameterFinance_DebtLetterLevel, T1.tblParameterFinance_Minlettervalue, T1.tblPar" & _
                    "ameterFinance_Minletterprogressvalue, T1.tblParameterFinance_TeacherDebtLetters," & _
                    " T1.tblParameterFinance_SchoolDebtLetters, T1.tblParameterFinance_TeacherSchoolL" & _
                    "etterNo, T1.tblParameterFinance_IncludeFullRemissionPupilsInLetters, T1.tblParam" & _
                    "eterFinance_SchoolInvoiceTitle, T1.tblParameterFinance_DirectInvoiceTitle, T1.tb" & _
                    "lParameterFinance_ApplyVatToSchools, T1.tblParameterFinance_ApplyVatToAdults, T1" & _
                    ".tblParameterFinance_ApplyVatToPayers, T1.tblParameterFinance_ApplyVatToJuniors," & _
                    " T1.tblParameterFinance_DefaultVatRate, T1.tblParameterFinance_VATCode, T1.tblPa" & _
                    "rameterFinance_FinancialControllerTitle, T1.tblParameterFinance_FinancialControl" & _
                    "lerFirstName, T1.tblParameterFinance_FinancialControllerLastName, T1.tblParamete" & _
                    "rFinance_IncRemissionLinesOnParentInvoice, T1.tblParameterFinance_IncRefIDOnPare" & _
                    "ntInvoice, T1.tblParameterFinance_IncSerialNoOnParentInvoice, T1.tblParameterFin" & _
                    "ance_IncTeacherOnParentInvoice, T1.tblParameterFinance_incTeacherNameOnSchoolInv" & _
                    "oices, T1.tblParameterFinance_incNonDeliveredZeroChargeItemsOnSchoolInvoices, T1" & _
                    ".tblParameterFinance_IncRefIdOnSchoolBilling, T1.tblParameterFinance_IncSerialNo" & _
                    "OnSchoolBilling, T1.tblParameterFinance_PaymentPeriod, T1.tblParameterFinance_Al" & _
                    "lowNegativePostings, T1.tblParameterFinance_ManualDebtorAccountNo, T1.tblParamet" & _
                    "erFinance_RequireCreditAuthorisation, T1.tblParameterFinance_IncludeAdultsInSibl" & _
                    "ingDiscount, T1.tblParameterFinance_SiblingDiscountApplyIfMultiActivityDiscount," & _
                    " T1.tblParameterFinance_WriteOffExpenseCode, T1.tblParameterFinance_CalculateRem" & _
                    "issionBeforeSubsidy, T1.tblParameterFinance_ShowSubscriptionPaidItemsOnInvoice, " & _
                    "T1.tblParameterFinance_PayerInvoiceMethodsAdjustment, T1.tblParameterFinance_Pay" & _
                    "erLatePaymentSurcharge, T1.tblParameterFinance_PayerLatePaymentPeriod, T1.tblPar" & _
                    "ameterFinance_CreateInvoiceWithApplication, T1.tblParameterFinance_PrintApplicat" & _
                    "ionInvoice, T1.tblParameterFinance_UseCreditReasons, T1.tblParameterFinance_Late" & _
                    "StartDiscount, T1.tblParameterFinance_EarlyFinishDiscount, T1.tblParameterFinanc" & _
                    "e_UseInvoiceSets, T1.tblParameterFinance_UseActivityRateRules, T1.tblParameterFi" & _
                    "nance_UseActivityRateLedgerCode, T1.tblParameterFinance_UseTuitionCredit, T1.tbl" & _
                    "ParameterFinance_GroupFundingSource, T1.tblParameterFinance_SchoolMinLetterValue" & _
                    ", T1.tblParameterFinance_SchoolMinLetterProgressValue, T1.tblParameterFinance_Sc" & _
                    "hoolDebtLetterCount, T1.tblParameterFinance_SchoolDebtLetter1Days, T1.tblParamet" & _
                    "erFinance_SchoolDebtLetter2Days, T1.tblParameterFinance_SchoolDebtLetter3Days, T" & _
                    "1.tblParameterFinance_SchoolDebtLetter4Days, T1.tblParameterFinance_UseDetailedA" & _
                    "llocation, T1.tblParameterFinance_BankID, T1.tblParameterFinance_DDLedgerCodeID," & _
                    " T1.tblParameterFinance_DDDepartment, T1.tblParameterFinance_DDBillingType, T1.t" & _
                    "blParameterFinance_SubscriptionFundingSource, T1.tblParameterFinance_DefaultDebt" & _
                    "orAccountNo, T1.tblParameterFinance_UseDirectDebit, T1.tblParameterFinance_UseAl" & _
                    "ternateDDRate, T1.tblParameterFinance_UseFundingShortDsc, T1.tblParameterFinance" & _
                    "_UseActivityRasteShortDsc, T1.tblParameterFinance_OverallHighestCharge, T1.tblPa" & _
                    "rameterFinance_GroupNoOfFreeTerms, T1.tblParameterFinance_UseSubjectOnParentInvo" & _
                    "ice, T1.tblParameterFinance_IncVenueOnParentInvoice, T1.tblParameterFinance_UseE" & _
                    "xternalDebt, T1.tblParameterFinance_HideLookedAfterChildNamesOnInvoices, T1.tblP" & _
                    "arameterFinance_BillByResourceRequirement, T1.tblParameterFinance_DefaultLedgerC" & _
                    "odeForHires, T1.tblParameterFinance_SchoolFunding, T1.tblParameterFinance_Centre" & _
                    "Funding, T1.tblParameterFinance_IncPupilNamesOnSubsidy)" & vbCrLf & _
                    "    FROM (" & vbCrLf & _
                    "        SELECT " & vbCrLf & _
                    "            T.ID AS tblParameterFinance_ID, " & vbCrLf & _
                    "            T.GeneralEnrolmentFeeType AS tblParameterFinance_GeneralEnrolmentFeeType, " & vbCrLf & _
                    "            T.GeneralEnrolmentFee AS tblParameterFinance_GeneralEnrolmentFee, " & vbCrLf & _
                    "            T.GeneralEnrolmentText AS tblParameterFinance_GeneralEnrolmentText, " & vbCrLf & _
                    "            T.GeneralEnrolmentRemission AS tblParameterFinance_GeneralEnrolmentRemission, " & vbCrLf & _
                    "            T.SchoolCharge AS tblParameterFinance_SchoolCharge, " & vbCrLf & _
                    "            T.SchoolEnrolmentFeeType AS tblParameterFinance_SchoolEnrolmentFeeType, " & vbCrLf & _
                    "            T.SchoolEnrolmentFee AS tblParameterFinance_SchoolEnrolmentFee, " & vbCrLf & _
                    "            T.SchoolEnrolmentText AS tblParameterFinance_SchoolEnrolmentText, " & vbCrLf & _
                    "            T.SchoolEnrolmentRemission AS tblParameterFinance_SchoolEnrolmentRemission, " & vbCrLf & _
                    "            T.School1Discount AS tblParameterFinance_School1Discount, " & vbCrLf & _
                    "            T.School2Discount AS tblParameterFinance_School2Discount, " & vbCrLf & _
                    "            T.School3Discount AS tblParameterFinance_School3Discount, " & vbCrLf & _
                    "            T.School4Discount AS tblParameterFinance_School4Discount, " & vbCrLf & _
                    "            T.SchoolXDiscount AS tblParameterFinance_SchoolXDiscount, " & vbCrLf & _
                    "            T.CentreCharge AS tblParameterFinance_CentreCharge, " & vbCrLf & _
                    "            T.CentreEnrolmentFeeType AS tblParameterFinance_CentreEnrolmentFeeType, " & vbCrLf & _
                    "            T.CentreEnrolmentFee AS tblParameterFinance_CentreEnrolmentFee, " & vbCrLf & _
                    "            T.CentreEnrolmentText AS tblParameterFinance_CentreEnrolmentText, " & vbCrLf & _
                    "            T.CentreEnrolmentRemission AS tblParameterFinance_CentreEnrolmentRemission, " & vbCrLf & _
                    "            T.Centre1Discount AS tblParameterFinance_Centre1Discount, " & vbCrLf & _
                    "            T.Centre2Discount AS tblParameterFinance_Centre2Discount, " & vbCrLf & _
                    "            T.Centre3Discount AS tblParameterFinance_Centre3Discount, " & vbCrLf & _
                    "            T.Centre4Discount AS tblParameterFinance_Centre4Discount, " & vbCrLf & _
                    "            T.CentreXDiscount AS tblParameterFinance_CentreXDiscount, " & vbCrLf & _
                    "            T.GroupCharge AS tblParameterFinance_GroupCharge, " & vbCrLf & _
                    "            T.GroupEnrolmentFeeType AS tblParameterFinance_GroupEnrolmentFeeType, " & vbCrLf & _
                    "            T.GroupEnrolmentFee AS tblParameterFinance_GroupEnrolmentFee, " & vbCrLf & _
                    "            T.GroupEnrolmentText AS tblParameterFinance_GroupEnrolmentText, " & vbCrLf & _
                    "            T.GroupEnrolmentRemission AS tblParameterFinance_GroupEnrolmentRemission, " & vbCrLf & _
                    "            T.Group1Discount AS tblParameterFinance_Group1Discount, " & vbCrLf & _
                    "            T.Group2Discount AS tblParameterFinance_Group2Discount, " & vbCrLf & _
                    "            T.Group3Discount AS tblParameterFinance_Group3Discount, " & vbCrLf & _
                    "            T.Group4Discount AS tblParameterFinance_Group4Discount, " & vbCrLf & _
                    "            T.GroupXDiscount AS tblParameterFinance_GroupXDiscount, " & vbCrLf & _
                    "            T.SiblingDiscountType AS tblParameterFinance_SiblingDiscountType, " & vbCrLf & _
                    "            T.SubscriptionEnrolmentFeeType AS tblParameterFinance_SubscriptionEnrolmentFeeType, " & vbCrLf & _
                    "            T.SubscriptionEnrolmentFee AS tblParameterFinance_SubscriptionEnrolmentFee, " & vbCrLf & _
                    "            T.SubscriptionEnrolmentText AS tblParameterFinance_SubscriptionEnrolmentText, " & vbCrLf & _
                    "            T.SubscriptionEnrolmentRemission AS tblParameterFinance_SubscriptionEnrolmentRemission, " & vbCrLf & _
                    "            T.SubscriptionCharge AS tblParameterFinance_SubscriptionCharge, " & vbCrLf & _
                    "            T.Subscription1Discount AS tblParameterFinance_Subscription1Discount, " & vbCrLf & _
                    "            T.Subscription2Discount AS tblParameterFinance_Subscription2Discount, " & vbCrLf & _
                    "            T.Subscription3Discount AS tblParameterFinance_Subscription3Discount, " & vbCrLf & _
                    "            T.Subscription4Discount AS tblParameterFinance_Subscription4Discount, " & vbCrLf & _
                    "            T.SubscriptionXDiscount AS tblParameterFinance_SubscriptionXDiscount, " & vbCrLf & _
                    "            T.Sibling1Discount AS tblParameterFinance_Sibling1Discount, " & vbCrLf & _
                    "            T.Sibling2Discount AS tblParameterFinance_Sibling2Discount, " & vbCrLf & _
                    "            T.Sibling3Discount AS tblParameterFinance_Sibling3Discount, " & vbCrLf & _
                    "            T.Sibling4Discount AS tblParameterFinance_Sibling4Discount, " & vbCrLf & _
                    "            T.SiblingXDiscount AS tblParameterFinance_SiblingXDiscount, " & vbCrLf & _
                    "            T.SiblingDiscountApplyToSchoolTuition AS tblParameterFinance_SiblingDiscountApplyToSchoolTuition, " & vbCrLf & _
                    "            T.SiblingDiscountApplyToCentreTuition AS tblParameterFinance_SiblingDiscountApplyToCentreTuition, " & vbCrLf & _
                    "            T.SiblingDiscountApplyToGroupMembership AS tblParameterFinance_SiblingDiscountApplyToGroupMembership, " & vbCrLf & _
                    "            T.SiblingDiscountApplyToResourceHire AS tblParameterFinance_SiblingDiscountApplyToResourceHire, " & vbCrLf & _
                    "            T.SiblingDiscountApplyToSubscription AS tblParameterFinance_SiblingDiscountApplyToSubscription, " & vbCrLf & _
                    "            T.DebtLetterCount AS tblParameterFinance_DebtLetterCount, " & vbCrLf & _
                    "            T.DebtLetter1Days AS tblParameterFinance_DebtLetter1Days, " & vbCrLf & _
                    "            T.DebtLetter2Days AS tblParameterFinance_DebtLetter2Days, " & vbCrLf & _
                    "            T.DebtLetter3Days AS tblParameterFinance_DebtLetter3Days, " & vbCrLf & _
                    "            T.DebtLetter4Days AS tblParameterFinance_DebtLetter4Days, " & vbCrLf & _
                    "            T.DebtLetterLevel AS tblParameterFinance_DebtLetterLevel, " & vbCrLf & _
                    "            T.Minlettervalue AS tblParameterFinance_Minlettervalue, " & vbCrLf & _
                    "            T.Minletterprogressvalue AS tblParameterFinance_Minletterprogressvalue, " & vbCrLf & _
                    "            T.TeacherDebtLetters AS tblParameterFinance_TeacherDebtLetters, " & vbCrLf & _
                    "            T.SchoolDebtLetters AS tblParameterFinance_SchoolDebtLetters, " & vbCrLf & _
                    "            T.TeacherSchoolLetterNo AS tblParameterFinance_TeacherSchoolLetterNo, " & vbCrLf & _
                    "            T.IncludeFullRemissionPupilsInLetters AS tblParameterFinance_IncludeFullRemissionPupilsInLetters, " & vbCrLf & _
                    "            T.SchoolInvoiceTitle AS tblParameterFinance_SchoolInvoiceTitle, " & vbCrLf & _
                    "            T.DirectInvoiceTitle AS tblParameterFinance_DirectInvoiceTitle, " & vbCrLf & _
                    "            T.ApplyVatToSchools AS tblParameterFinance_ApplyVatToSchools, " & vbCrLf & _
                    "            T.ApplyVatToAdults AS tblParameterFinance_ApplyVatToAdults, " & vbCrLf & _
                    "            T.ApplyVatToPayers AS tblParameterFinance_ApplyVatToPayers, " & vbCrLf & _
                    "            T.ApplyVatToJuniors AS tblParameterFinance_ApplyVatToJuniors, " & vbCrLf & _
                    "            T.DefaultVatRate AS tblParameterFinance_DefaultVatRate, " & vbCrLf & _
                    "            T.VATCode AS tblParameterFinance_VATCode, " & vbCrLf & _
                    "            T.FinancialControllerTitle AS tblParameterFinance_FinancialControllerTitle, " & vbCrLf & _
                    "            T.FinancialControllerFirstName AS tblParameterFinance_FinancialControllerFirstName, " & vbCrLf & _
                    "            T.FinancialControllerLastName AS tblParameterFinance_FinancialControllerLastName, " & vbCrLf & _
                    "            T.IncRemissionLinesOnParentInvoice AS tblParameterFinance_IncRemissionLinesOnParentInvoice, " & vbCrLf & _
                    "            T.IncRefIDOnParentInvoice AS tblParameterFinance_IncRefIDOnParentInvoice, " & vbCrLf & _
                    "            T.IncSerialNoOnParentInvoice AS tblParameterFinance_IncSerialNoOnParentInvoice, " & vbCrLf & _
                    "            T.IncTeacherOnParentInvoice AS tblParameterFinance_IncTeacherOnParentInvoice, " & vbCrLf & _
                    "            T.incTeacherNameOnSchoolInvoices AS tblParameterFinance_incTeacherNameOnSchoolInvoices, " & vbCrLf & _
                    "            T.incNonDeliveredZeroChargeItemsOnSchoolInvoices AS tblParameterFinance_incNonDeliveredZeroChargeItemsOnSchoolInvoices, " & vbCrLf & _
                    "            T.IncRefIdOnSchoolBilling AS tblParameterFinance_IncRefIdOnSchoolBilling, " & vbCrLf & _
                    "            T.IncSerialNoOnSchoolBilling AS tblParameterFinance_IncSerialNoOnSchoolBilling, " & vbCrLf & _
                    "            T.PaymentPeriod AS tblParameterFinance_PaymentPeriod, " & vbCrLf & _
                    "            T.AllowNegativePostings AS tblParameterFinance_AllowNegativePostings, " & vbCrLf & _
                    "            T.ManualDebtorAccountNo AS tblParameterFinance_ManualDebtorAccountNo, " & vbCrLf & _
                    "            T.RequireCreditAuthorisation AS tblParameterFinance_RequireCreditAuthorisation, " & vbCrLf & _
                    "            T.IncludeAdultsInSiblingDiscount AS tblParameterFinance_IncludeAdultsInSiblingDiscount, " & vbCrLf & _
                    "            T.SiblingDiscountApplyIfMultiActivityDiscount AS tblParameterFinance_SiblingDiscountApplyIfMultiActivityDiscount, " & vbCrLf & _
                    "            T.WriteOffExpenseCode AS tblParameterFinance_WriteOffExpenseCode, " & vbCrLf & _
                    "            T.CalculateRemissionBeforeSubsidy AS tblParameterFinance_CalculateRemissionBeforeSubsidy, " & vbCrLf & _
                    "            T.ShowSubscriptionPaidItemsOnInvoice AS tblParameterFinance_ShowSubscriptionPaidItemsOnInvoice, " & vbCrLf & _
                    "            T.PayerInvoiceMethodsAdjustment AS tblParameterFinance_PayerInvoiceMethodsAdjustment, " & vbCrLf & _
                    "            T.PayerLatePaymentSurcharge AS tblParameterFinance_PayerLatePaymentSurcharge, " & vbCrLf & _
                    "            T.PayerLatePaymentPeriod AS tblParameterFinance_PayerLatePaymentPeriod, " & vbCrLf & _
                    "            T.CreateInvoiceWithApplication AS tblParameterFinance_CreateInvoiceWithApplication, " & vbCrLf & _
                    "            T.PrintApplicationInvoice AS tblParameterFinance_PrintApplicationInvoice, " & vbCrLf & _
                    "            T.UseCreditReasons AS tblParameterFinance_UseCreditReasons, " & vbCrLf & _
                    "            T.LateStartDiscount AS tblParameterFinance_LateStartDiscount, " & vbCrLf & _
                    "            T.EarlyFinishDiscount AS tblParameterFinance_EarlyFinishDiscount, " & vbCrLf & _
                    "            T.UseInvoiceSets AS tblParameterFinance_UseInvoiceSets, " & vbCrLf & _
                    "            T.UseActivityRateRules AS tblParameterFinance_UseActivityRateRules, " & vbCrLf & _
                    "            T.UseActivityRateLedgerCode AS tblParameterFinance_UseActivityRateLedgerCode, " & vbCrLf & _
                    "            T.UseTuitionCredit AS tblParameterFinance_UseTuitionCredit, " & vbCrLf & _
                    "            T.GroupFundingSource AS tblParameterFinance_GroupFundingSource, " & vbCrLf & _
                    "            T.SchoolMinLetterValue AS tblParameterFinance_SchoolMinLetterValue, " & vbCrLf & _
                    "            T.SchoolMinLetterProgressValue AS tblParameterFinance_SchoolMinLetterProgressValue, " & vbCrLf & _
                    "            T.SchoolDebtLetterCount AS tblParameterFinance_SchoolDebtLetterCount, " & vbCrLf & _
                    "            T.SchoolDebtLetter1Days AS tblParameterFinance_SchoolDebtLetter1Days, " & vbCrLf & _
                    "            T.SchoolDebtLetter2Days AS tblParameterFinance_SchoolDebtLetter2Days, " & vbCrLf & _
                    "            T.SchoolDebtLetter3Days AS tblParameterFinance_SchoolDebtLetter3Days, " & vbCrLf & _
                    "            T.SchoolDebtLetter4Days AS tblParameterFinance_SchoolDebtLetter4Days, " & vbCrLf & _
                    "            T.UseDetailedAllocation AS tblParameterFinance_UseDetailedAllocation, " & vbCrLf & _
                    "            T.BankID AS tblParameterFinance_BankID, " & vbCrLf & _
                    "            T.DDLedgerCodeID AS tblParameterFinance_DDLedgerCodeID, " & vbCrLf & _
                    "            T.DDDepartment AS tblParameterFinance_DDDepartment, " & vbCrLf & _
                    "            T.DDBillingType AS tblParameterFinance_DDBillingType, " & vbCrLf & _
                    "            T.SubscriptionFundingSource AS tblParameterFinance_SubscriptionFundingSource, " & vbCrLf & _
                    "            T.DefaultDebtorAccountNo AS tblParameterFinance_DefaultDebtorAccountNo, " & vbCrLf & _
                    "            T.UseDirectDebit AS tblParameterFinance_UseDirectDebit, " & vbCrLf & _
                    "            T.UseAlternateDDRate AS tblParameterFinance_UseAlternateDDRate, " & vbCrLf & _
                    "            T.UseFundingShortDsc AS tblParameterFinance_UseFundingShortDsc, " & vbCrLf & _
                    "            T.UseActivityRasteShortDsc AS tblParameterFinance_UseActivityRasteShortDsc, " & vbCrLf & _
                    "            T.OverallHighestCharge AS tblParameterFinance_OverallHighestCharge, " & vbCrLf & _
                    "            T.GroupNoOfFreeTerms AS tblParameterFinance_GroupNoOfFreeTerms, " & vbCrLf & _
                    "            T.UseSubjectOnParentInvoice AS tblParameterFinance_UseSubjectOnParentInvoice, " & vbCrLf & _
                    "            T.IncVenueOnParentInvoice AS tblParameterFinance_IncVenueOnParentInvoice, " & vbCrLf & _
                    "            T.UseExternalDebt AS tblParameterFinance_UseExternalDebt, " & vbCrLf & _
                    "            T.HideLookedAfterChildNamesOnInvoices AS tblParameterFinance_HideLookedAfterChildNamesOnInvoices, " & vbCrLf & _
                    "            T.BillByResourceRequirement AS tblParameterFinance_BillByResourceRequirement, " & vbCrLf & _
                    "            T.DefaultLedgerCodeForHires AS tblParameterFinance_DefaultLedgerCodeForHires, " & vbCrLf & _
                    "            T.SchoolFunding AS tblParameterFinance_SchoolFunding, " & vbCrLf & _
                    "            T.CentreFunding AS tblParameterFinance_CentreFunding, " & vbCrLf & _
                    "            T.IncPupilNamesOnSubsidy AS tblParameterFinance_IncPupilNamesOnSubsidy, " & vbCrLf & _
                    "            True AS _from0" & vbCrLf & _
                    "        FROM Entities.tblParameterFinances AS T" & vbCrLf & _
                    "    ) AS T1").ToString)
            ' ToString hands back the text built above unchanged. The builder adds nothing beyond
            ' the single Append.
            Return result
        End Function

        ''' <summary>
        ''' GetView200 maps the store set tblGovAppointment from Entities.tblGovAppointments. Each
        ''' entity produces exactly one store row, and no column is filtered, joined or derived.
        ''' </summary>
        Private Function GetView200() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' As a trace, an entity's Governor is read as T.Governor and renamed
            ' tblGovAppointment_Governor. It then reaches the store row as the fourth constructor
            ' argument, after GovAppointment, SchoolID and GovType. StartDate and EndDate follow
            ' as the fifth and sixth, and GovFinishReason is last.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The seven constructor arguments follow the property order of
            ' Models.Store.tblGovAppointment. The view passes StartDate and EndDate through
            ' unchanged, so it applies no ordering or range rule between them; any such rule lives
            ' outside this mapping. The vbCrLf after the "-- Constructing" comment must stay for
            ' the same reason as in the other views.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovAppointment", vbCrLf & _
                    "    SELECT VALUE -- Constructing tblGovAppointment" & vbCrLf & _
                    "        [Models.Store.tblGovAppointment](T1.tblGovAppointment_GovAppointment, T1.tblGovAppointment_SchoolID, T1.tblGovAppointment_GovType, T1.tblGovAppointment_Governor, T1.tblGovAppointment_StartDate, T1.tblGovAppointment_EndDate, T1.tblGovAppointment_GovFinishReason)" & vbCrLf & _
                    "    FROM (" & vbCrLf & _
                    "        SELECT " & vbCrLf & _
                    "            T.GovAppointment AS tblGovAppointment_GovAppointment, " & vbCrLf & _
                    "            T.SchoolID AS tblGovAppointment_SchoolID, " & vbCrLf & _
                    "            T.GovType AS tblGovAppointment_GovType, " & vbCrLf & _
                    "            T.Governor AS tblGovAppointment_Governor, " & vbCrLf & _
                    "            T.StartDate AS tblGovAppointment_StartDate, " & vbCrLf & _
                    "            T.EndDate AS tblGovAppointment_EndDate, " & vbCrLf & _
                    "            T.GovFinishReason AS tblGovAppointment_GovFinishReason, " & vbCrLf & _
                    "            True AS _from0" & vbCrLf & _
                    "        FROM Entities.tblGovAppointments AS T" & vbCrLf & _
                    "    ) AS T1")
            ' The returned pair pairs the store set key "ModelsStoreContainer.tblGovAppointment"
            ' with a query that reads the plural conceptual set Entities.tblGovAppointments. The
            ' key must keep the container prefix and the store set name exactly as written for the
            ' pair to match its store set.
            Return result
        End Function

    End Class

End Namespace
