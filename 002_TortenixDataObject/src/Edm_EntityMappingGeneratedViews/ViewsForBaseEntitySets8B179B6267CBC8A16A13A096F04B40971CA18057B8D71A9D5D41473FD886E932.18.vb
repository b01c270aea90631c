' Supplies Entity Framework, through its EntityViewContainer base type, with precomputed query
' mapping views so that each conceptual entity set can be read from its storage table with
' ready-made Entity SQL. Every GetView method returns a pair. The key is the container-qualified
' entity set name, and the value is an Entity SQL query that reads one table in
' ModelsStoreContainer, renames each column with a prefix naming that table, and passes the
' renamed columns into the constructor of the matching type in the Models namespace. None of these
' queries filters or joins, so each table row yields exactly one entity. The methods share no
' state and can be called in any order.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the tblPupilWaitingLists set from the tblPupilWaitingList table. The
        ''' 27 constructor arguments follow the property order of Models.tblPupilWaitingList,
        ''' because an Entity SQL type constructor binds its arguments by position, not by name.
        ''' </summary>
        Private Function GetView448() As KeyValuePair(Of String, String)
            ' The capacity 2977 only pre-sizes the buffer; if the appended literal is longer the
            ' builder grows, so the text is never cut short, and changing this number affects
            ' allocation only.
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2977)
            ' Each inner column is aliased as tblPupilWaitingList_ plus the store column name, and
            ' the outer constructor refers to exactly those aliases; renaming a column on one side
            ' without the other makes the query fail when the view is compiled.
            stringBuilder.Append("
    SELECT VALUE -- Constructing tblPupilWaitingLists
        [Models.tblPupilWaitingList](T1.tblPupilWaitingList_PupilWaitingID, T1.tblPupilWaitingList_PupilID, T1.tblPupilWaitingList_ContactID, T1.tblPupilWaitingList_ResourceSource, T1.tblPupilWaitingList_ApplicationDate, T1.tblPupilWaitingList_StartDate, T1.tblPupilWaitingList_Notes, T1.tblPupilWaitingList_PaymentType, T1.tblPupilWaitingList_ChequeNo, T1.tblPupilWaitingList_PaymentNotes, T1.tblPupilWaitingList_PaidWithApplication, T1.tblPupilWaitingList_PayslipTransID, T1.tblPupilWaitingList_PayslipLineNo, T1.tblPupilWaitingList_Debtor, T1.tblPupilWaitingList_Activity, T1.tblPupilWaitingList_TeacherID, T1.tblPupilWaitingList_Subject, T1.tblPupilWaitingList_Remission, T1.tblPupilWaitingList_PupilTuitionID, T1.tblPupilWaitingList_ActivityRate, T1.tblPupilWaitingList_BillingType, T1.tblPupilWaitingList_ResourceGroup, T1.tblPupilWaitingList_TeacherLetterSentDate, T1.tblPupilWaitingList_AdmissionStatus, T1.tblPupilWaitingList_Subsidy, T1.tblPupilWaitingList_Assessment, T1.tblPupilWaitingList_OnlineApplicationLineID)
    FROM (
        SELECT 
            T.PupilWaitingID AS tblPupilWaitingList_PupilWaitingID, 
            T.PupilID AS tblPupilWaitingList_PupilID, 
            T.ContactID AS tblPupilWaitingList_ContactID, 
            T.ResourceSource AS tblPupilWaitingList_ResourceSource, 
            T.ApplicationDate AS tblPupilWaitingList_ApplicationDate, 
            T.StartDate AS tblPupilWaitingList_StartDate, 
            T.Notes AS tblPupilWaitingList_Notes, 
            T.PaymentType AS tblPupilWaitingList_PaymentType, 
            T.ChequeNo AS tblPupilWaitingList_ChequeNo, 
            T.PaymentNotes AS tblPupilWaitingList_PaymentNotes, 
            T.PaidWithApplication AS tblPupilWaitingList_PaidWithApplication, 
            T.PayslipTransID AS tblPupilWaitingList_PayslipTransID, 
            T.PayslipLineNo AS tblPupilWaitingList_PayslipLineNo, 
            T.Debtor AS tblPupilWaitingList_Debtor, 
            T.Activity AS tblPupilWaitingList_Activity, 
            T.TeacherID AS tblPupilWaitingList_TeacherID, 
            T.Subject AS tblPupilWaitingList_Subject, 
            T.Remission AS tblPupilWaitingList_Remission, 
            T.PupilTuitionID AS tblPupilWaitingList_PupilTuitionID, 
            T.ActivityRate AS tblPupilWaitingList_ActivityRate, 
            T.BillingType AS tblPupilWaitingList_BillingType, 
            T.ResourceGroup AS tblPupilWaitingList_ResourceGroup, 
            T.TeacherLetterSentDate AS tblPupilWaitingList_TeacherLetterSentDate, 
            T.AdmissionStatus AS tblPupilWaitingList_AdmissionStatus, 
            T.Subsidy AS tblPupilWaitingList_Subsidy, 
            T.Assessment AS tblPupilWaitingList_Assessment, 
            T.OnlineApplicationLineID AS tblPupilWaitingList_OnlineApplicationLineID, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilWaitingList AS T
    ) AS T1")
            ' The key names the set inside the Entities container, so it must match the entity set
            ' name the model declares; the value is the whole query text produced by the single
            ' Append above.
            Return New KeyValuePair(Of String, String)("Entities.tblPupilWaitingLists", stringBuilder.ToString)
        End Function

        ''' <summary>
        ''' Maps the tblPupilBillingPeriod table to the tblPupilBillingPeriods set, with its key
        ''' taken from the PupilBillingPeriod column. All 28 arguments must stay in the type's
        ''' property order, so a new column has to be added at the same position in both the inner
        ''' select list and the constructor call.
        ''' </summary>
        Private Function GetView449() As KeyValuePair(Of String, String)
            ' As in the other builder-based methods, 3318 is a starting capacity, not a limit on
            ' the length of the query.
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(3318)
            ' The view does no arithmetic: Charge, the remission, subsidy and discount amounts,
            ' the fees, GoodsValue and VATValue each reach the entity exactly as stored in the
            ' table rather than being combined into a total.
            stringBuilder.Append("
    SELECT VALUE -- Constructing tblPupilBillingPeriods
        [Models.tblPupilBillingPeriod](T1.tblPupilBillingPeriod_PupilBillingPeriod, T1.tblPupilBillingPeriod_PupilTuitionID, T1.tblPupilBillingPeriod_BillingPeriod, T1.tblPupilBillingPeriod_Charge, T1.tblPupilBillingPeriod_PayerRemissionAmt, T1.tblPupilBillingPeriod_RemissionAmt, T1.tblPupilBillingPeriod_SubsidyAmt, T1.tblPupilBillingPeriod_SiblingDiscountAmt, T1.tblPupilBillingPeriod_EnrolmentFee, T1.tblPupilBillingPeriod_MultiActivityDiscount, T1.tblPupilBillingPeriod_CoachFee, T1.tblPupilBillingPeriod_GoodsValue, T1.tblPupilBillingPeriod_VATValue, T1.tblPupilBillingPeriod_Status, T1.tblPupilBillingPeriod_CalculationDsc, T1.tblPupilBillingPeriod_BillingNarrative, T1.tblPupilBillingPeriod_Debtor, T1.tblPupilBillingPeriod_ActivityRate, T1.tblPupilBillingPeriod_PayerRemission, T1.tblPupilBillingPeriod_Remission, T1.tblPupilBillingPeriod_Subsidy, T1.tblPupilBillingPeriod_SubsidyInvoiceTransID, T1.tblPupilBillingPeriod_InvoiceTransID, T1.tblPupilBillingPeriod_Funding, T1.tblPupilBillingPeriod_AdjustmentNarrative, T1.tblPupilBillingPeriod_AdjustmentAmt, T1.tblPupilBillingPeriod_BilledNoOfSessions, T1.tblPupilBillingPeriod_SubsidyInternalBillingID)
    FROM (
        SELECT 
            T.PupilBillingPeriod AS tblPupilBillingPeriod_PupilBillingPeriod, 
            T.PupilTuitionID AS tblPupilBillingPeriod_PupilTuitionID, 
            T.BillingPeriod AS tblPupilBillingPeriod_BillingPeriod, 
            T.Charge AS tblPupilBillingPeriod_Charge, 
            T.PayerRemissionAmt AS tblPupilBillingPeriod_PayerRemissionAmt, 
            T.RemissionAmt AS tblPupilBillingPeriod_RemissionAmt, 
            T.SubsidyAmt AS tblPupilBillingPeriod_SubsidyAmt, 
            T.SiblingDiscountAmt AS tblPupilBillingPeriod_SiblingDiscountAmt, 
            T.EnrolmentFee AS tblPupilBillingPeriod_EnrolmentFee, 
            T.MultiActivityDiscount AS tblPupilBillingPeriod_MultiActivityDiscount, 
            T.CoachFee AS tblPupilBillingPeriod_CoachFee, 
            T.GoodsValue AS tblPupilBillingPeriod_GoodsValue, 
            T.VATValue AS tblPupilBillingPeriod_VATValue, 
            T.Status AS tblPupilBillingPeriod_Status, 
            T.CalculationDsc AS tblPupilBillingPeriod_CalculationDsc, 
            T.BillingNarrative AS tblPupilBillingPeriod_BillingNarrative, 
            T.Debtor AS tblPupilBillingPeriod_Debtor, 
            T.ActivityRate AS tblPupilBillingPeriod_ActivityRate, 
            T.PayerRemission AS tblPupilBillingPeriod_PayerRemission, 
            T.Remission AS tblPupilBillingPeriod_Remission, 
            T.Subsidy AS tblPupilBillingPeriod_Subsidy, 
            T.SubsidyInvoiceTransID AS tblPupilBillingPeriod_SubsidyInvoiceTransID, 
            T.InvoiceTransID AS tblPupilBillingPeriod_InvoiceTransID, 
            T.Funding AS tblPupilBillingPeriod_Funding, 
            T.AdjustmentNarrative AS tblPupilBillingPeriod_AdjustmentNarrative, 
            T.AdjustmentAmt AS tblPupilBillingPeriod_AdjustmentAmt, 
            T.BilledNoOfSessions AS tblPupilBillingPeriod_BilledNoOfSessions, 
            T.SubsidyInternalBillingID AS tblPupilBillingPeriod_SubsidyInternalBillingID, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilBillingPeriod AS T
    ) AS T1")
            ' Returns the set name paired with the built text; ToString on a builder that received
            ' one Append yields that literal unchanged.
            Return New KeyValuePair(Of String, String)("Entities.tblPupilBillingPeriods", stringBuilder.ToString)
        End Function

        ''' <summary>
        ''' The smallest view here: tblParents carries only the key ParentID and the Archive flag,
        ''' and the literal is returned directly without a StringBuilder, giving the same kind of
        ''' pair as the builder-based methods.
        ''' </summary>
        Private Function GetView450() As KeyValuePair(Of String, String)
            ' Archive is mapped like any other column and is not used as a condition, so archived
            ' parents appear in the set alongside the rest.
            Return New KeyValuePair(Of String, String)("Entities.tblParents", "
    SELECT VALUE -- Constructing tblParents
        [Models.tblParent](T1.tblParent_ParentID, T1.tblParent_Archive)
    FROM (
        SELECT 
            T.ParentID AS tblParent_ParentID, 
            T.Archive AS tblParent_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblParent AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the tblPupils view with 26 columns, including two parent contact IDs and four
        ''' numbered consent dates. These keep their numeric order in both lists, so ConsentDate1
        ''' feeds the first consent property, ConsentDate2 the second, and so on.
        ''' </summary>
        Private Function GetView451() As KeyValuePair(Of String, String)
            ' The capacity 2269 pre-sizes the builder for the pupil query; a longer text would
            ' still be appended whole.
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2269)
            ' SEN and hasSEN are separate store columns mapped to separate properties, and each
            ' must keep its own position, because the constructor expects one argument per
            ' property.
            stringBuilder.Append("
    SELECT VALUE -- Constructing tblPupils
        [Models.tblPupil](T1.tblPupil_PupilID, T1.tblPupil_PupilNo, T1.tblPupil_Gender, T1.tblPupil_Parent1ContactID, T1.tblPupil_Parent2ContactID, T1.tblPupil_DietaryNeeds, T1.tblPupil_MedicalNotes, T1.tblPupil_ConsentDate1, T1.tblPupil_ConsentDate2, T1.tblPupil_ConsentDate3, T1.tblPupil_ConsentDate4, T1.tblPupil_Adult, T1.tblPupil_Funding, T1.tblPupil_UPID, T1.tblPupil_FreeSchoolMeals, T1.tblPupil_SEN, T1.tblPupil_EthnicGroup, T1.tblPupil_LookedAfterChild, T1.tblPupil_EmergencyContactNo, T1.tblPupil_RequiresFinanceSync, T1.tblPupil_Parent1RelationshipType, T1.tblPupil_Parent2RelationshipType, T1.tblPupil_PeepRequired, T1.tblPupil_Disability, T1.tblPupil_hasSEN, T1.tblPupil_Archive)
    FROM (
        SELECT 
            T.PupilID AS tblPupil_PupilID, 
            T.PupilNo AS tblPupil_PupilNo, 
            T.Gender AS tblPupil_Gender, 
            T.Parent1ContactID AS tblPupil_Parent1ContactID, 
            T.Parent2ContactID AS tblPupil_Parent2ContactID, 
            T.DietaryNeeds AS tblPupil_DietaryNeeds, 
            T.MedicalNotes AS tblPupil_MedicalNotes, 
            T.ConsentDate1 AS tblPupil_ConsentDate1, 
            T.ConsentDate2 AS tblPupil_ConsentDate2, 
            T.ConsentDate3 AS tblPupil_ConsentDate3, 
            T.ConsentDate4 AS tblPupil_ConsentDate4, 
            T.Adult AS tblPupil_Adult, 
            T.Funding AS tblPupil_Funding, 
            T.UPID AS tblPupil_UPID, 
            T.FreeSchoolMeals AS tblPupil_FreeSchoolMeals, 
            T.SEN AS tblPupil_SEN, 
            T.EthnicGroup AS tblPupil_EthnicGroup, 
            T.LookedAfterChild AS tblPupil_LookedAfterChild, 
            T.EmergencyContactNo AS tblPupil_EmergencyContactNo, 
            T.RequiresFinanceSync AS tblPupil_RequiresFinanceSync, 
            T.Parent1RelationshipType AS tblPupil_Parent1RelationshipType, 
            T.Parent2RelationshipType AS tblPupil_Parent2RelationshipType, 
            T.PeepRequired AS tblPupil_PeepRequired, 
            T.Disability AS tblPupil_Disability, 
            T.hasSEN AS tblPupil_hasSEN, 
            T.Archive AS tblPupil_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupil AS T
    ) AS T1")
            ' The set name tblPupils is plural while the constructed type Models.tblPupil is
            ' singular, and the key must use the set name.
            Return New KeyValuePair(Of String, String)("Entities.tblPupils", stringBuilder.ToString)
        End Function

        ''' <summary>
        ''' Builds the largest view here, 33 columns for tblDebtors, with the key Debtor first and
        ''' Archive last. The DD and GA column groups sit in a fixed order that the constructor call
        ''' mirrors argument for argument.
        ''' </summary>
        Private Function GetView452() As KeyValuePair(Of String, String)
            ' 2920 only pre-sizes the builder for the debtor query; it places no limit on the
            ' length of the text.
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2920)
            ' PrimaryContactID, SecondaryContactID and ThirdContactID are passed through as plain
            ' values; the query joins no contact table and only reads the IDs stored on each
            ' debtor row.
            stringBuilder.Append("
    SELECT VALUE -- Constructing tblDebtors
        [Models.tblDebtor](T1.tblDebtor_Debtor, T1.tblDebtor_AccountNo, T1.tblDebtor_DebtorStatus, T1.tblDebtor_DebtAllowance, T1.tblDebtor_DebtAllowanceDate, T1.tblDebtor_DebtAllowanceNotes, T1.tblDebtor_RequiresFinanceSync, T1.tblDebtor_Classification, T1.tblDebtor_DDEnabled, T1.tblDebtor_DDSortCode, T1.tblDebtor_DDAccountNo, T1.tblDebtor_DDAccountName, T1.tblDebtor_DDAmount, T1.tblDebtor_DDRef, T1.tblDebtor_GAInitials, T1.tblDebtor_GATitle, T1.tblDebtor_GALastName, T1.tblDebtor_GAFirstName, T1.tblDebtor_GAAddressLine1, T1.tblDebtor_GAAddressLine2, T1.tblDebtor_GATown, T1.tblDebtor_GAPostcode, T1.tblDebtor_GAStatus, T1.tblDebtor_GAApplicationDate, T1.tblDebtor_DDStartDate, T1.tblDebtor_DDNoOfMonths, T1.tblDebtor_DDFinalPayment, T1.tblDebtor_UseReminderLetter, T1.tblDebtor_ChasePayment, T1.tblDebtor_PrimaryContactID, T1.tblDebtor_SecondaryContactID, T1.tblDebtor_ThirdContactID, T1.tblDebtor_Archive)
    FROM (
        SELECT 
            T.Debtor AS tblDebtor_Debtor, 
            T.AccountNo AS tblDebtor_AccountNo, 
            T.DebtorStatus AS tblDebtor_DebtorStatus, 
            T.DebtAllowance AS tblDebtor_DebtAllowance, 
            T.DebtAllowanceDate AS tblDebtor_DebtAllowanceDate, 
            T.DebtAllowanceNotes AS tblDebtor_DebtAllowanceNotes, 
            T.RequiresFinanceSync AS tblDebtor_RequiresFinanceSync, 
            T.Classification AS tblDebtor_Classification, 
            T.DDEnabled AS tblDebtor_DDEnabled, 
            T.DDSortCode AS tblDebtor_DDSortCode, 
            T.DDAccountNo AS tblDebtor_DDAccountNo, 
            T.DDAccountName AS tblDebtor_DDAccountName, 
            T.DDAmount AS tblDebtor_DDAmount, 
            T.DDRef AS tblDebtor_DDRef, 
            T.GAInitials AS tblDebtor_GAInitials, 
            T.GATitle AS tblDebtor_GATitle, 
            T.GALastName AS tblDebtor_GALastName, 
            T.GAFirstName AS tblDebtor_GAFirstName, 
            T.GAAddressLine1 AS tblDebtor_GAAddressLine1, 
            T.GAAddressLine2 AS tblDebtor_GAAddressLine2, 
            T.GATown AS tblDebtor_GATown, 
            T.GAPostcode AS tblDebtor_GAPostcode, 
            T.GAStatus AS tblDebtor_GAStatus, 
            T.GAApplicationDate AS tblDebtor_GAApplicationDate, 
            T.DDStartDate AS tblDebtor_DDStartDate, 
            T.DDNoOfMonths AS tblDebtor_DDNoOfMonths, 
            T.DDFinalPayment AS tblDebtor_DDFinalPayment, 
            T.UseReminderLetter AS tblDebtor_UseReminderLetter, 
            T.ChasePayment AS tblDebtor_ChasePayment, 
            T.PrimaryContactID AS tblDebtor_PrimaryContactID, 
            T.SecondaryContactID AS tblDebtor_SecondaryContactID, 
            T.ThirdContactID AS tblDebtor_ThirdContactID, 
            T.Archive AS tblDebtor_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblDebtor AS T
    ) AS T1")
            ' Pairs the tblDebtors set name with the query text built above.
            Return New KeyValuePair(Of String, String)("Entities.tblDebtors", stringBuilder.ToString)
        End Function

        ''' <summary>
        ''' Each tblDebtorRemission row links a Debtor value to a Remission value together with a
        ''' type and a date. The view reads these rows straight from the table, with its own key
        ''' DebtorRemissionID as the first argument.
        ''' </summary>
        Private Function GetView453() As KeyValuePair(Of String, String)
            ' Because the literal is passed directly, the returned value is exactly this text,
            ' including its leading newline and indentation, which Entity SQL treats as
            ' whitespace.
            Return New KeyValuePair(Of String, String)("Entities.tblDebtorRemissions", "
    SELECT VALUE -- Constructing tblDebtorRemissions
        [Models.tblDebtorRemission](T1.tblDebtorRemission_DebtorRemissionID, T1.tblDebtorRemission_Debtor, T1.tblDebtorRemission_RemissionType, T1.tblDebtorRemission_Remission, T1.tblDebtorRemission_RemissionDate)
    FROM (
        SELECT 
            T.DebtorRemissionID AS tblDebtorRemission_DebtorRemissionID, 
            T.Debtor AS tblDebtorRemission_Debtor, 
            T.RemissionType AS tblDebtorRemission_RemissionType, 
            T.Remission AS tblDebtorRemission_Remission, 
            T.RemissionDate AS tblDebtorRemission_RemissionDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblDebtorRemission AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Maps tblRemission to tblRemissions with nine arguments. The two Limit columns and
        ''' AvailableOnLine are flags copied as stored, and this query applies no rule based on
        ''' them.
        ''' </summary>
        Private Function GetView454() As KeyValuePair(Of String, String)
            ' RemissionType and RemissionCat are passed as separate arguments; the query does not
            ' derive one from the other.
            Return New KeyValuePair(Of String, String)("Entities.tblRemissions", "
    SELECT VALUE -- Constructing tblRemissions
        [Models.tblRemission](T1.tblRemission_Remission, T1.tblRemission_RemissionDsc, T1.tblRemission_RemissionType, T1.tblRemission_RemissionCat, T1.tblRemission_RemissionValue, T1.tblRemission_LimitRemissionToFirstOfType, T1.tblRemission_LimitRemissionToMaxYear, T1.tblRemission_AvailableOnLine, T1.tblRemission_Archive)
    FROM (
        SELECT 
            T.Remission AS tblRemission_Remission, 
            T.RemissionDsc AS tblRemission_RemissionDsc, 
            T.RemissionType AS tblRemission_RemissionType, 
            T.RemissionCat AS tblRemission_RemissionCat, 
            T.RemissionValue AS tblRemission_RemissionValue, 
            T.LimitRemissionToFirstOfType AS tblRemission_LimitRemissionToFirstOfType, 
            T.LimitRemissionToMaxYear AS tblRemission_LimitRemissionToMaxYear, 
            T.AvailableOnLine AS tblRemission_AvailableOnLine, 
            T.Archive AS tblRemission_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblRemission AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the tblDLCredits view from tblDLCredit with 15 columns, taking TransID as the
        ''' first argument and AutomaticCredit as the last.
        ''' </summary>
        Private Function GetView455() As KeyValuePair(Of String, String)
            ' TransValue is copied unchanged, so whatever sign the table stores for a credit value
            ' reaches the entity as it is.
            Return New KeyValuePair(Of String, String)("Entities.tblDLCredits", "
    SELECT VALUE -- Constructing tblDLCredits
        [Models.tblDLCredit](T1.tblDLCredit_TransID, T1.tblDLCredit_TransDate, T1.tblDLCredit_BillingPeriod, T1.tblDLCredit_TransValue, T1.tblDLCredit_OrderNo, T1.tblDLCredit_PrintRequired, T1.tblDLCredit_FootNotes, T1.tblDLCredit_CreditHeading, T1.tblDLCredit_RequiresFinanceSync, T1.tblDLCredit_Debtor, T1.tblDLCredit_InvoiceTransID, T1.tblDLCredit_TransNo, T1.tblDLCredit_InvoiceSetID, T1.tblDLCredit_CreditReason, T1.tblDLCredit_AutomaticCredit)
    FROM (
        SELECT 
            T.TransID AS tblDLCredit_TransID, 
            T.TransDate AS tblDLCredit_TransDate, 
            T.BillingPeriod AS tblDLCredit_BillingPeriod, 
            T.TransValue AS tblDLCredit_TransValue, 
            T.OrderNo AS tblDLCredit_OrderNo, 
            T.PrintRequired AS tblDLCredit_PrintRequired, 
            T.FootNotes AS tblDLCredit_FootNotes, 
            T.CreditHeading AS tblDLCredit_CreditHeading, 
            T.RequiresFinanceSync AS tblDLCredit_RequiresFinanceSync, 
            T.Debtor AS tblDLCredit_Debtor, 
            T.InvoiceTransID AS tblDLCredit_InvoiceTransID, 
            T.TransNo AS tblDLCredit_TransNo, 
            T.InvoiceSetID AS tblDLCredit_InvoiceSetID, 
            T.CreditReason AS tblDLCredit_CreditReason, 
            T.AutomaticCredit AS tblDLCredit_AutomaticCredit, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLCredit AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Maps tblReportComment rows to the tblReportComments set. The query reads the Position
        ''' column but does not sort by it, so code that needs comments in order must order on
        ''' Position itself.
        ''' </summary>
        Private Function GetView456() As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)("Entities.tblReportComments", "
    SELECT VALUE -- Constructing tblReportComments
        [Models.tblReportComment](T1.tblReportComment_ReportComment, T1.tblReportComment_ReportCommentCategory, T1.tblReportComment_CommentText, T1.tblReportComment_Archive, T1.tblReportComment_Position)
    FROM (
        SELECT 
            T.ReportComment AS tblReportComment_ReportComment, 
            T.ReportCommentCategory AS tblReportComment_ReportCommentCategory, 
            T.CommentText AS tblReportComment_CommentText, 
            T.Archive AS tblReportComment_Archive, 
            T.Position AS tblReportComment_Position, 
            True AS _from0
        FROM ModelsStoreContainer.tblReportComment AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' tblResourceRepairs lists ResourceID before ResourceRepairID. That is the order the
        ''' constructor expects, so the two must not be swapped to put the repair ID first.
        ''' </summary>
        Private Function GetView457() As KeyValuePair(Of String, String)
            ' The query places no condition on SentToRepair, ReturnedFromRepair or CostOfRepair,
            ' so each stored repair row becomes an entity whatever values those columns hold.
            Return New KeyValuePair(Of String, String)("Entities.tblResourceRepairs", "
    SELECT VALUE -- Constructing tblResourceRepairs
        [Models.tblResourceRepair](T1.tblResourceRepair_ResourceID, T1.tblResourceRepair_ResourceRepairID, T1.tblResourceRepair_SentToRepair, T1.tblResourceRepair_ReturnedFromRepair, T1.tblResourceRepair_CostOfRepair, T1.tblResourceRepair_Notes, T1.tblResourceRepair_RepairerID)
    FROM (
        SELECT 
            T.ResourceID AS tblResourceRepair_ResourceID, 
            T.ResourceRepairID AS tblResourceRepair_ResourceRepairID, 
            T.SentToRepair AS tblResourceRepair_SentToRepair, 
            T.ReturnedFromRepair AS tblResourceRepair_ReturnedFromRepair, 
            T.CostOfRepair AS tblResourceRepair_CostOfRepair, 
            T.Notes AS tblResourceRepair_Notes, 
            T.RepairerID AS tblResourceRepair_RepairerID, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceRepair AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Maps tblSubject to tblSubjects with four arguments. AvailableOnline here has a
        ''' lower-case l, while tblRemission uses AvailableOnLine, and each view must spell the
        ''' column exactly as its own table and type do.
        ''' </summary>
        Private Function GetView458() As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)("Entities.tblSubjects", "
    SELECT VALUE -- Constructing tblSubjects
        [Models.tblSubject](T1.tblSubject_Subject, T1.tblSubject_SubjectDsc, T1.tblSubject_Archive, T1.tblSubject_AvailableOnline)
    FROM (
        SELECT 
            T.Subject AS tblSubject_Subject, 
            T.SubjectDsc AS tblSubject_SubjectDsc, 
            T.Archive AS tblSubject_Archive, 
            T.AvailableOnline AS tblSubject_AvailableOnline, 
            True AS _from0
        FROM ModelsStoreContainer.tblSubject AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Maps tblPayScale to tblPayScales with five arguments; IsHourlyRate is copied as stored,
        ''' so whether a scale is hourly is decided by the data, not by this view.
        ''' </summary>
        Private Function GetView459() As KeyValuePair(Of String, String)
            ' The key Entities.tblPayScales and the source ModelsStoreContainer.tblPayScale must
            ' both stay in step with the model, because a mismatch in either leaves the view
            ' unusable for that set.
            Return New KeyValuePair(Of String, String)("Entities.tblPayScales", "
    SELECT VALUE -- Constructing tblPayScales
        [Models.tblPayScale](T1.tblPayScale_PayScale, T1.tblPayScale_PayScaleDsc, T1.tblPayScale_IsHourlyRate, T1.tblPayScale_Archive, T1.tblPayScale_PayScaleShortDsc)
    FROM (
        SELECT 
            T.PayScale AS tblPayScale_PayScale, 
            T.PayScaleDsc AS tblPayScale_PayScaleDsc, 
            T.IsHourlyRate AS tblPayScale_IsHourlyRate, 
            T.Archive AS tblPayScale_Archive, 
            T.PayScaleShortDsc AS tblPayScale_PayScaleShortDsc, 
            True AS _from0
        FROM ModelsStoreContainer.tblPayScale AS T
    ) AS T1")
        End Function

    End Class
End Namespace
