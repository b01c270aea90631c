' Supplies ready-made Entity SQL mapping views for an Entity Framework EntityViewContainer. Each
' private GetView function pairs the name of one store entity set in ModelsStoreContainer with
' query text that rebuilds that store type from the matching set in the Entities container. The
' functions share no state and may be called in any order, because each call builds its text
' afresh and returns it as a KeyValuePair of set name and view. Every query has one shape: an
' inner SELECT renames each column of T to a prefixed alias and adds a constant True AS _from0,
' then an outer SELECT VALUE passes those aliases to the store type's constructor. No query
' filters or joins.
Imports System.Data.Mapping
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits EntityViewContainer

    ''' <summary>
    ''' Builds the view for the pupil waiting-list store set. The StringBuilder capacity of 2971 is
    ''' only a starting size. If the appended text turns out longer, the builder grows, and if it is
    ''' shorter the spare room goes unused, so the number never limits or changes the returned
    ''' query.
    ''' </summary>
    Private Function GetView215() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        Dim builder As StringBuilder = New StringBuilder(2971)
        ' Each line of the query starts with vbCrLf, so the returned text begins with a line
        ' break. The part after "--" is an Entity SQL comment and is skipped when the view is
        ' parsed, so editing it has no effect on the mapping.
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblPupilWaitingList")
        ' The arguments to the bracketed type name are positional and must follow the property
        ' order of Models.Store.tblPupilWaitingList. Adding, dropping or swapping one T1 reference
        ' would give values to other properties or make the query invalid. Identifiers are split
        ' across Append calls, for example "ResourceSourc" plus "e" forms ResourceSource, so the
        ' pieces must stay adjacent and in order.
        builder.Append(vbCrLf & "        [Models.Store.tblPupilWaitingList](T1.tblPupilWaitingList_PupilWaitingID, T1.tblPupilWaitingList")
        builder.Append("_PupilID, T1.tblPupilWaitingList_ContactID, T1.tblPupilWaitingList_ResourceSourc")
        builder.Append("e, T1.tblPupilWaitingList_ApplicationDate, T1.tblPupilWaitingList_StartDate, T1.")
        builder.Append("tblPupilWaitingList_Notes, T1.tblPupilWaitingList_PaymentType, T1.tblPupilWaitin")
        builder.Append("gList_ChequeNo, T1.tblPupilWaitingList_PaymentNotes, T1.tblPupilWaitingList_Paid")
        builder.Append("WithApplication, T1.tblPupilWaitingList_PayslipTransID, T1.tblPupilWaitingList_P")
        builder.Append("ayslipLineNo, T1.tblPupilWaitingList_Debtor, T1.tblPupilWaitingList_Activity, T1")
        builder.Append(".tblPupilWaitingList_TeacherID, T1.tblPupilWaitingList_Subject, T1.tblPupilWaiti")
        builder.Append("ngList_Remission, T1.tblPupilWaitingList_PupilTuitionID, T1.tblPupilWaitingList_")
        builder.Append("ActivityRate, T1.tblPupilWaitingList_BillingType, T1.tblPupilWaitingList_Resourc")
        builder.Append("eGroup, T1.tblPupilWaitingList_TeacherLetterSentDate, T1.tblPupilWaitingList_Adm")
        builder.Append("issionStatus, T1.tblPupilWaitingList_Subsidy, T1.tblPupilWaitingList_Assessment,")
        builder.Append(" T1.tblPupilWaitingList_OnlineApplicationLineID)")
        ' The inner query reads every row of Entities.tblPupilWaitingLists as T and gives each
        ' property an alias with the tblPupilWaitingList_ prefix. The outer constructor sees only
        ' these aliases through T1, so renaming an alias here requires the same rename in the
        ' argument list above.
        builder.Append(vbCrLf & "    FROM (")
        builder.Append(vbCrLf & "        SELECT ")
        builder.Append(vbCrLf & "            T.PupilWaitingID AS tblPupilWaitingList_PupilWaitingID, ")
        builder.Append(vbCrLf & "            T.PupilID AS tblPupilWaitingList_PupilID, ")
        builder.Append(vbCrLf & "            T.ContactID AS tblPupilWaitingList_ContactID, ")
        builder.Append(vbCrLf & "            T.ResourceSource AS tblPupilWaitingList_ResourceSource, ")
        builder.Append(vbCrLf & "            T.ApplicationDate AS tblPupilWaitingList_ApplicationDate, ")
        builder.Append(vbCrLf & "            T.StartDate AS tblPupilWaitingList_StartDate, ")
        builder.Append(vbCrLf & "            T.Notes AS tblPupilWaitingList_Notes, ")
        builder.Append(vbCrLf & "            T.PaymentType AS tblPupilWaitingList_PaymentType, ")
        builder.Append(vbCrLf & "            T.ChequeNo AS tblPupilWaitingList_ChequeNo, ")
        builder.Append(vbCrLf & "            T.PaymentNotes AS tblPupilWaitingList_PaymentNotes, ")
        builder.Append(vbCrLf & "            T.PaidWithApplication AS tblPupilWaitingList_PaidWithApplication, ")
        builder.Append(vbCrLf & "            T.PayslipTransID AS tblPupilWaitingList_PayslipTransID, ")
        builder.Append(vbCrLf & "            T.PayslipLineNo AS tblPupilWaitingList_PayslipLineNo, ")
        builder.Append(vbCrLf & "            T.Debtor AS tblPupilWaitingList_Debtor, ")
        builder.Append(vbCrLf & "            T.Activity AS tblPupilWaitingList_Activity, ")
        builder.Append(vbCrLf & "            T.TeacherID AS tblPupilWaitingList_TeacherID, ")
        builder.Append(vbCrLf & "            T.Subject AS tblPupilWaitingList_Subject, ")
        builder.Append(vbCrLf & "            T.Remission AS tblPupilWaitingList_Remission, ")
        builder.Append(vbCrLf & "            T.PupilTuitionID AS tblPupilWaitingList_PupilTuitionID, ")
        builder.Append(vbCrLf & "            T.ActivityRate AS tblPupilWaitingList_ActivityRate, ")
        builder.Append(vbCrLf & "            T.BillingType AS tblPupilWaitingList_BillingType, ")
        builder.Append(vbCrLf & "            T.ResourceGroup AS tblPupilWaitingList_ResourceGroup, ")
        builder.Append(vbCrLf & "            T.TeacherLetterSentDate AS tblPupilWaitingList_TeacherLetterSentDate, ")
        builder.Append(vbCrLf & "            T.AdmissionStatus AS tblPupilWaitingList_AdmissionStatus, ")
        builder.Append(vbCrLf & "            T.Subsidy AS tblPupilWaitingList_Subsidy, ")
        builder.Append(vbCrLf & "            T.Assessment AS tblPupilWaitingList_Assessment, ")
        builder.Append(vbCrLf & "            T.OnlineApplicationLineID AS tblPupilWaitingList_OnlineApplicationLineID, ")
        ' _from0 is projected but never passed to the constructor, so it adds nothing to the built
        ' row. Because it is the last select item, the line before it keeps a trailing comma and
        ' this line has none. Moving it would break the comma pattern.
        builder.Append(vbCrLf & "            True AS _from0")
        builder.Append(vbCrLf & "        FROM Entities.tblPupilWaitingLists AS T")
        builder.Append(vbCrLf & "    ) AS T1")
        ' ToString runs once, after all appends, so the value holds the complete query. The key
        ' names the store set, which is singular, while the query reads the plural conceptual set
        ' tblPupilWaitingLists.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilWaitingList", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Builds the pupil billing-period view in the same two-level shape. Only the column list and
    ''' the starting capacity of 3312 differ. Each amount, narrative and ID column is copied through
    ''' unchanged, with no calculation in the query itself.
    ''' </summary>
    Private Function GetView216() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        Dim builder As StringBuilder = New StringBuilder(3312)
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblPupilBillingPeriod")
        ' The first column has the same name as its table, so its alias is
        ' tblPupilBillingPeriod_PupilBillingPeriod. The prefix is applied to every column
        ' regardless of its name, and the outer list must use the full doubled name.
        builder.Append(vbCrLf & "        [Models.Store.tblPupilBillingPeriod](T1.tblPupilBillingPeriod_PupilBillingPeriod, T1.tblPupilB")
        builder.Append("illingPeriod_PupilTuitionID, T1.tblPupilBillingPeriod_BillingPeriod, T1.tblPupil")
        builder.Append("BillingPeriod_Charge, T1.tblPupilBillingPeriod_PayerRemissionAmt, T1.tblPupilBil")
        builder.Append("lingPeriod_RemissionAmt, T1.tblPupilBillingPeriod_SubsidyAmt, T1.tblPupilBilling")
        builder.Append("Period_SiblingDiscountAmt, T1.tblPupilBillingPeriod_EnrolmentFee, T1.tblPupilBil")
        builder.Append("lingPeriod_MultiActivityDiscount, T1.tblPupilBillingPeriod_CoachFee, T1.tblPupil")
        builder.Append("BillingPeriod_GoodsValue, T1.tblPupilBillingPeriod_VATValue, T1.tblPupilBillingP")
        builder.Append("eriod_Status, T1.tblPupilBillingPeriod_CalculationDsc, T1.tblPupilBillingPeriod_")
        builder.Append("BillingNarrative, T1.tblPupilBillingPeriod_Debtor, T1.tblPupilBillingPeriod_Acti")
        builder.Append("vityRate, T1.tblPupilBillingPeriod_PayerRemission, T1.tblPupilBillingPeriod_Remi")
        builder.Append("ssion, T1.tblPupilBillingPeriod_Subsidy, T1.tblPupilBillingPeriod_SubsidyInvoice")
        builder.Append("TransID, T1.tblPupilBillingPeriod_InvoiceTransID, T1.tblPupilBillingPeriod_Fundi")
        builder.Append("ng, T1.tblPupilBillingPeriod_AdjustmentNarrative, T1.tblPupilBillingPeriod_Adjus")
        builder.Append("tmentAmt, T1.tblPupilBillingPeriod_BilledNoOfSessions, T1.tblPupilBillingPeriod_")
        builder.Append("SubsidyInternalBillingID)")
        builder.Append(vbCrLf & "    FROM (")
        builder.Append(vbCrLf & "        SELECT ")
        ' Inner aliases are listed in the same order as the constructor arguments above. Keeping
        ' both lists aligned makes the positional match easy to check when a column is added.
        builder.Append(vbCrLf & "            T.PupilBillingPeriod AS tblPupilBillingPeriod_PupilBillingPeriod, ")
        builder.Append(vbCrLf & "            T.PupilTuitionID AS tblPupilBillingPeriod_PupilTuitionID, ")
        builder.Append(vbCrLf & "            T.BillingPeriod AS tblPupilBillingPeriod_BillingPeriod, ")
        builder.Append(vbCrLf & "            T.Charge AS tblPupilBillingPeriod_Charge, ")
        builder.Append(vbCrLf & "            T.PayerRemissionAmt AS tblPupilBillingPeriod_PayerRemissionAmt, ")
        builder.Append(vbCrLf & "            T.RemissionAmt AS tblPupilBillingPeriod_RemissionAmt, ")
        builder.Append(vbCrLf & "            T.SubsidyAmt AS tblPupilBillingPeriod_SubsidyAmt, ")
        builder.Append(vbCrLf & "            T.SiblingDiscountAmt AS tblPupilBillingPeriod_SiblingDiscountAmt, ")
        builder.Append(vbCrLf & "            T.EnrolmentFee AS tblPupilBillingPeriod_EnrolmentFee, ")
        builder.Append(vbCrLf & "            T.MultiActivityDiscount AS tblPupilBillingPeriod_MultiActivityDiscount, ")
        builder.Append(vbCrLf & "            T.CoachFee AS tblPupilBillingPeriod_CoachFee, ")
        builder.Append(vbCrLf & "            T.GoodsValue AS tblPupilBillingPeriod_GoodsValue, ")
        builder.Append(vbCrLf & "            T.VATValue AS tblPupilBillingPeriod_VATValue, ")
        builder.Append(vbCrLf & "            T.Status AS tblPupilBillingPeriod_Status, ")
        builder.Append(vbCrLf & "            T.CalculationDsc AS tblPupilBillingPeriod_CalculationDsc, ")
        builder.Append(vbCrLf & "            T.BillingNarrative AS tblPupilBillingPeriod_BillingNarrative, ")
        builder.Append(vbCrLf & "            T.Debtor AS tblPupilBillingPeriod_Debtor, ")
        builder.Append(vbCrLf & "            T.ActivityRate AS tblPupilBillingPeriod_ActivityRate, ")
        builder.Append(vbCrLf & "            T.PayerRemission AS tblPupilBillingPeriod_PayerRemission, ")
        builder.Append(vbCrLf & "            T.Remission AS tblPupilBillingPeriod_Remission, ")
        builder.Append(vbCrLf & "            T.Subsidy AS tblPupilBillingPeriod_Subsidy, ")
        builder.Append(vbCrLf & "            T.SubsidyInvoiceTransID AS tblPupilBillingPeriod_SubsidyInvoiceTransID, ")
        builder.Append(vbCrLf & "            T.InvoiceTransID AS tblPupilBillingPeriod_InvoiceTransID, ")
        builder.Append(vbCrLf & "            T.Funding AS tblPupilBillingPeriod_Funding, ")
        builder.Append(vbCrLf & "            T.AdjustmentNarrative AS tblPupilBillingPeriod_AdjustmentNarrative, ")
        builder.Append(vbCrLf & "            T.AdjustmentAmt AS tblPupilBillingPeriod_AdjustmentAmt, ")
        builder.Append(vbCrLf & "            T.BilledNoOfSessions AS tblPupilBillingPeriod_BilledNoOfSessions, ")
        builder.Append(vbCrLf & "            T.SubsidyInternalBillingID AS tblPupilBillingPeriod_SubsidyInternalBillingID, ")
        builder.Append(vbCrLf & "            True AS _from0")
        ' The source is the conceptual set tblPupilBillingPeriods and has no WHERE clause. Every
        ' entity in that set therefore yields one store row, and an empty set yields an empty view
        ' result rather than an error.
        builder.Append(vbCrLf & "        FROM Entities.tblPupilBillingPeriods AS T")
        builder.Append(vbCrLf & "    ) AS T1")
        ' Returns the billing-period key and text. The key is the store set name, not the
        ' conceptual set named in the FROM clause.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilBillingPeriod", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Short views skip the StringBuilder and return one concatenated literal. The leading "" &amp;
    ''' vbCrLf evaluates to a single line break, so this text starts the same way as the
    ''' builder-built views.
    ''' </summary>
    Private Function GetView217() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' Worked trace: T.ParentID is renamed tblParent_ParentID inside the subquery, read back as
        ' T1.tblParent_ParentID, and becomes the first constructor argument, the ParentID of the
        ' built tblParent. T.Archive takes the same path as the second argument. The constant
        ' _from0 is dropped.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblParent", "" & vbCrLf & "    SELECT VALUE -- Constructing tblParent" & vbCrLf & "        [Models.Store.tblParent](T1.tblParent_ParentID, T1.tblParent_Archive)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ParentID AS tblParent_ParentID, " & vbCrLf & "            T.Archive AS tblParent_Archive, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblParents AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Builds the pupil view from Entities.tblPupils with a starting capacity of 2263. The inner
    ''' aliases and outer arguments follow one order, from PupilID through Archive.
    ''' </summary>
    Private Function GetView218() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        Dim builder As StringBuilder = New StringBuilder(2263)
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblPupil")
        ' This Append ends with "T1." and the next one starts with "tblPupil_PupilID". The first
        ' argument is formed only when the two strings are joined, so neither piece is valid on
        ' its own.
        builder.Append(vbCrLf & "        [Models.Store.tblPupil](T1.")
        builder.Append("tblPupil_PupilID, T1.tblPupil_PupilNo, T1.tblPupil_Gender, T1.tblPupil_Parent1Co")
        builder.Append("ntactID, T1.tblPupil_Parent2ContactID, T1.tblPupil_DietaryNeeds, T1.tblPupil_Med")
        builder.Append("icalNotes, T1.tblPupil_ConsentDate1, T1.tblPupil_ConsentDate2, T1.tblPupil_Conse")
        builder.Append("ntDate3, T1.tblPupil_ConsentDate4, T1.tblPupil_Adult, T1.tblPupil_Funding, T1.tb")
        builder.Append("lPupil_UPID, T1.tblPupil_FreeSchoolMeals, T1.tblPupil_SEN, T1.tblPupil_EthnicGro")
        builder.Append("up, T1.tblPupil_LookedAfterChild, T1.tblPupil_EmergencyContactNo, T1.tblPupil_Re")
        builder.Append("quiresFinanceSync, T1.tblPupil_Parent1RelationshipType, T1.tblPupil_Parent2Relat")
        builder.Append("ionshipType, T1.tblPupil_PeepRequired, T1.tblPupil_Disability, T1.tblPupil_hasSE")
        builder.Append("N, T1.tblPupil_Archive)")
        builder.Append(vbCrLf & "    FROM (")
        builder.Append(vbCrLf & "        SELECT ")
        builder.Append(vbCrLf & "            T.PupilID AS tblPupil_PupilID, ")
        builder.Append(vbCrLf & "            T.PupilNo AS tblPupil_PupilNo, ")
        builder.Append(vbCrLf & "            T.Gender AS tblPupil_Gender, ")
        builder.Append(vbCrLf & "            T.Parent1ContactID AS tblPupil_Parent1ContactID, ")
        builder.Append(vbCrLf & "            T.Parent2ContactID AS tblPupil_Parent2ContactID, ")
        builder.Append(vbCrLf & "            T.DietaryNeeds AS tblPupil_DietaryNeeds, ")
        builder.Append(vbCrLf & "            T.MedicalNotes AS tblPupil_MedicalNotes, ")
        builder.Append(vbCrLf & "            T.ConsentDate1 AS tblPupil_ConsentDate1, ")
        builder.Append(vbCrLf & "            T.ConsentDate2 AS tblPupil_ConsentDate2, ")
        builder.Append(vbCrLf & "            T.ConsentDate3 AS tblPupil_ConsentDate3, ")
        builder.Append(vbCrLf & "            T.ConsentDate4 AS tblPupil_ConsentDate4, ")
        builder.Append(vbCrLf & "            T.Adult AS tblPupil_Adult, ")
        builder.Append(vbCrLf & "            T.Funding AS tblPupil_Funding, ")
        builder.Append(vbCrLf & "            T.UPID AS tblPupil_UPID, ")
        builder.Append(vbCrLf & "            T.FreeSchoolMeals AS tblPupil_FreeSchoolMeals, ")
        builder.Append(vbCrLf & "            T.SEN AS tblPupil_SEN, ")
        builder.Append(vbCrLf & "            T.EthnicGroup AS tblPupil_EthnicGroup, ")
        builder.Append(vbCrLf & "            T.LookedAfterChild AS tblPupil_LookedAfterChild, ")
        builder.Append(vbCrLf & "            T.EmergencyContactNo AS tblPupil_EmergencyContactNo, ")
        builder.Append(vbCrLf & "            T.RequiresFinanceSync AS tblPupil_RequiresFinanceSync, ")
        builder.Append(vbCrLf & "            T.Parent1RelationshipType AS tblPupil_Parent1RelationshipType, ")
        builder.Append(vbCrLf & "            T.Parent2RelationshipType AS tblPupil_Parent2RelationshipType, ")
        builder.Append(vbCrLf & "            T.PeepRequired AS tblPupil_PeepRequired, ")
        builder.Append(vbCrLf & "            T.Disability AS tblPupil_Disability, ")
        ' hasSEN and SEN are separate columns with separate aliases. Each maps to its own
        ' constructor position, so merging or reordering them would shift every later argument.
        builder.Append(vbCrLf & "            T.hasSEN AS tblPupil_hasSEN, ")
        builder.Append(vbCrLf & "            T.Archive AS tblPupil_Archive, ")
        builder.Append(vbCrLf & "            True AS _from0")
        builder.Append(vbCrLf & "        FROM Entities.tblPupils AS T")
        builder.Append(vbCrLf & "    ) AS T1")
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupil", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Builds the debtor view from Entities.tblDebtors with a starting capacity of 2914. All listed
    ''' columns are passed through one-to-one, with no conversion or filtering in the query.
    ''' </summary>
    Private Function GetView219() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        Dim builder As StringBuilder = New StringBuilder(2914)
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblDebtor")
        ' Here the split falls inside the alias itself: "(T" ends this piece and
        ' "1.tblDebtor_Debtor" begins the next. The two must remain consecutive appends to form
        ' T1.tblDebtor_Debtor.
        builder.Append(vbCrLf & "        [Models.Store.tblDebtor](T")
        builder.Append("1.tblDebtor_Debtor, T1.tblDebtor_AccountNo, T1.tblDebtor_DebtorStatus, T1.tblDeb")
        builder.Append("tor_DebtAllowance, T1.tblDebtor_DebtAllowanceDate, T1.tblDebtor_DebtAllowanceNot")
        builder.Append("es, T1.tblDebtor_RequiresFinanceSync, T1.tblDebtor_Classification, T1.tblDebtor_")
        builder.Append("DDEnabled, T1.tblDebtor_DDSortCode, T1.tblDebtor_DDAccountNo, T1.tblDebtor_DDAcc")
        builder.Append("ountName, T1.tblDebtor_DDAmount, T1.tblDebtor_DDRef, T1.tblDebtor_GAInitials, T1")
        builder.Append(".tblDebtor_GATitle, T1.tblDebtor_GALastName, T1.tblDebtor_GAFirstName, T1.tblDeb")
        builder.Append("tor_GAAddressLine1, T1.tblDebtor_GAAddressLine2, T1.tblDebtor_GATown, T1.tblDebt")
        builder.Append("or_GAPostcode, T1.tblDebtor_GAStatus, T1.tblDebtor_GAApplicationDate, T1.tblDebt")
        builder.Append("or_DDStartDate, T1.tblDebtor_DDNoOfMonths, T1.tblDebtor_DDFinalPayment, T1.tblDe")
        builder.Append("btor_UseReminderLetter, T1.tblDebtor_ChasePayment, T1.tblDebtor_PrimaryContactID")
        builder.Append(", T1.tblDebtor_SecondaryContactID, T1.tblDebtor_ThirdContactID, T1.tblDebtor_Arc")
        builder.Append("hive)")
        builder.Append(vbCrLf & "    FROM (")
        builder.Append(vbCrLf & "        SELECT ")
        builder.Append(vbCrLf & "            T.Debtor AS tblDebtor_Debtor, ")
        builder.Append(vbCrLf & "            T.AccountNo AS tblDebtor_AccountNo, ")
        builder.Append(vbCrLf & "            T.DebtorStatus AS tblDebtor_DebtorStatus, ")
        builder.Append(vbCrLf & "            T.DebtAllowance AS tblDebtor_DebtAllowance, ")
        builder.Append(vbCrLf & "            T.DebtAllowanceDate AS tblDebtor_DebtAllowanceDate, ")
        builder.Append(vbCrLf & "            T.DebtAllowanceNotes AS tblDebtor_DebtAllowanceNotes, ")
        builder.Append(vbCrLf & "            T.RequiresFinanceSync AS tblDebtor_RequiresFinanceSync, ")
        builder.Append(vbCrLf & "            T.Classification AS tblDebtor_Classification, ")
        builder.Append(vbCrLf & "            T.DDEnabled AS tblDebtor_DDEnabled, ")
        builder.Append(vbCrLf & "            T.DDSortCode AS tblDebtor_DDSortCode, ")
        builder.Append(vbCrLf & "            T.DDAccountNo AS tblDebtor_DDAccountNo, ")
        builder.Append(vbCrLf & "            T.DDAccountName AS tblDebtor_DDAccountName, ")
        builder.Append(vbCrLf & "            T.DDAmount AS tblDebtor_DDAmount, ")
        builder.Append(vbCrLf & "            T.DDRef AS tblDebtor_DDRef, ")
        builder.Append(vbCrLf & "            T.GAInitials AS tblDebtor_GAInitials, ")
        builder.Append(vbCrLf & "            T.GATitle AS tblDebtor_GATitle, ")
        builder.Append(vbCrLf & "            T.GALastName AS tblDebtor_GALastName, ")
        builder.Append(vbCrLf & "            T.GAFirstName AS tblDebtor_GAFirstName, ")
        builder.Append(vbCrLf & "            T.GAAddressLine1 AS tblDebtor_GAAddressLine1, ")
        builder.Append(vbCrLf & "            T.GAAddressLine2 AS tblDebtor_GAAddressLine2, ")
        builder.Append(vbCrLf & "            T.GATown AS tblDebtor_GATown, ")
        builder.Append(vbCrLf & "            T.GAPostcode AS tblDebtor_GAPostcode, ")
        builder.Append(vbCrLf & "            T.GAStatus AS tblDebtor_GAStatus, ")
        builder.Append(vbCrLf & "            T.GAApplicationDate AS tblDebtor_GAApplicationDate, ")
        builder.Append(vbCrLf & "            T.DDStartDate AS tblDebtor_DDStartDate, ")
        builder.Append(vbCrLf & "            T.DDNoOfMonths AS tblDebtor_DDNoOfMonths, ")
        builder.Append(vbCrLf & "            T.DDFinalPayment AS tblDebtor_DDFinalPayment, ")
        builder.Append(vbCrLf & "            T.UseReminderLetter AS tblDebtor_UseReminderLetter, ")
        builder.Append(vbCrLf & "            T.ChasePayment AS tblDebtor_ChasePayment, ")
        builder.Append(vbCrLf & "            T.PrimaryContactID AS tblDebtor_PrimaryContactID, ")
        builder.Append(vbCrLf & "            T.SecondaryContactID AS tblDebtor_SecondaryContactID, ")
        builder.Append(vbCrLf & "            T.ThirdContactID AS tblDebtor_ThirdContactID, ")
        ' Archive is the last real column and still ends with a comma, because the constant _from0
        ' item follows it in the select list.
        builder.Append(vbCrLf & "            T.Archive AS tblDebtor_Archive, ")
        builder.Append(vbCrLf & "            True AS _from0")
        builder.Append(vbCrLf & "        FROM Entities.tblDebtors AS T")
        builder.Append(vbCrLf & "    ) AS T1")
        ' The key ModelsStoreContainer.tblDebtor matches the type named in the constructor,
        ' Models.Store.tblDebtor. The conceptual source is the plural set tblDebtors.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblDebtor", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Debtor-remission view as one literal. DebtorRemissionID, Debtor, RemissionType, Remission
    ''' and RemissionDate are each renamed with the tblDebtorRemission_ prefix, then passed to the
    ''' constructor in that order.
    ''' </summary>
    Private Function GetView220() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' The column Remission and the store set tblRemission share a word, but here Remission is
        ' only a column of tblDebtorRemission. Its alias tblDebtorRemission_Remission keeps it
        ' apart from the tblRemission_ aliases in the next view.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblDebtorRemission", "" & vbCrLf & "    SELECT VALUE -- Constructing tblDebtorRemission" & vbCrLf & "        [Models.Store.tblDebtorRemission](T1.tblDebtorRemission_DebtorRemissionID, T1.tblDebtorRemission_Debtor, T1.tblDebtorRemission_RemissionType, T1.tblDebtorRemission_Remission, T1.tblDebtorRemission_RemissionDate)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.DebtorRemissionID AS tblDebtorRemission_DebtorRemissionID, " & vbCrLf & "            T.Debtor AS tblDebtorRemission_Debtor, " & vbCrLf & "            T.RemissionType AS tblDebtorRemission_RemissionType, " & vbCrLf & "            T.Remission AS tblDebtorRemission_Remission, " & vbCrLf & "            T.RemissionDate AS tblDebtorRemission_RemissionDate, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblDebtorRemissions AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Remission view as one literal. Its first column is also named Remission, so, as in the
    ''' billing-period view, the alias repeats the word: tblRemission_Remission.
    ''' </summary>
    Private Function GetView221() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' Both limit flags, AvailableOnLine and Archive, are copied as stored. Nothing in the
        ' query evaluates them, so every remission row appears in the view whatever those values
        ' hold.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblRemission", "" & vbCrLf & "    SELECT VALUE -- Constructing tblRemission" & vbCrLf & "        [Models.Store.tblRemission](T1.tblRemission_Remission, T1.tblRemission_RemissionDsc, T1.tblRemission_RemissionType, T1.tblRemission_RemissionCat, T1.tblRemission_RemissionValue, T1.tblRemission_LimitRemissionToFirstOfType, T1.tblRemission_LimitRemissionToMaxYear, T1.tblRemission_AvailableOnLine, T1.tblRemission_Archive)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Remission AS tblRemission_Remission, " & vbCrLf & "            T.RemissionDsc AS tblRemission_RemissionDsc, " & vbCrLf & "            T.RemissionType AS tblRemission_RemissionType, " & vbCrLf & "            T.RemissionCat AS tblRemission_RemissionCat, " & vbCrLf & "            T.RemissionValue AS tblRemission_RemissionValue, " & vbCrLf & "            T.LimitRemissionToFirstOfType AS tblRemission_LimitRemissionToFirstOfType, " & vbCrLf & "            T.LimitRemissionToMaxYear AS tblRemission_LimitRemissionToMaxYear, " & vbCrLf & "            T.AvailableOnLine AS tblRemission_AvailableOnLine, " & vbCrLf & "            T.Archive AS tblRemission_Archive, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblRemissions AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' DLCredit view as one literal. Every credit column, from TransID to AutomaticCredit, is
    ''' renamed with the tblDLCredit_ prefix, and the outer constructor receives them in the same
    ''' order.
    ''' </summary>
    Private Function GetView222() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' The query keeps both Debtor and InvoiceTransID as plain values. No join reaches the
        ' related debtor or invoice sets, so this view returns only the credit rows themselves.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLCredit", "" & vbCrLf & "    SELECT VALUE -- Constructing tblDLCredit" & vbCrLf & "        [Models.Store.tblDLCredit](T1.tblDLCredit_TransID, T1.tblDLCredit_TransDate, T1.tblDLCredit_BillingPeriod, T1.tblDLCredit_TransValue, T1.tblDLCredit_OrderNo, T1.tblDLCredit_PrintRequired, T1.tblDLCredit_FootNotes, T1.tblDLCredit_CreditHeading, T1.tblDLCredit_RequiresFinanceSync, T1.tblDLCredit_Debtor, T1.tblDLCredit_InvoiceTransID, T1.tblDLCredit_TransNo, T1.tblDLCredit_InvoiceSetID, T1.tblDLCredit_CreditReason, T1.tblDLCredit_AutomaticCredit)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TransID AS tblDLCredit_TransID, " & vbCrLf & "            T.TransDate AS tblDLCredit_TransDate, " & vbCrLf & "            T.BillingPeriod AS tblDLCredit_BillingPeriod, " & vbCrLf & "            T.TransValue AS tblDLCredit_TransValue, " & vbCrLf & "            T.OrderNo AS tblDLCredit_OrderNo, " & vbCrLf & "            T.PrintRequired AS tblDLCredit_PrintRequired, " & vbCrLf & "            T.FootNotes AS tblDLCredit_FootNotes, " & vbCrLf & "            T.CreditHeading AS tblDLCredit_CreditHeading, " & vbCrLf & "            T.RequiresFinanceSync AS tblDLCredit_RequiresFinanceSync, " & vbCrLf & "            T.Debtor AS tblDLCredit_Debtor, " & vbCrLf & "            T.InvoiceTransID AS tblDLCredit_InvoiceTransID, " & vbCrLf & "            T.TransNo AS tblDLCredit_TransNo, " & vbCrLf & "            T.InvoiceSetID AS tblDLCredit_InvoiceSetID, " & vbCrLf & "            T.CreditReason AS tblDLCredit_CreditReason, " & vbCrLf & "            T.AutomaticCredit AS tblDLCredit_AutomaticCredit, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblDLCredits AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Report-comment view as one literal. Position is passed through as a column and the query has
    ''' no ORDER BY, so it puts no order on the returned rows.
    ''' </summary>
    Private Function GetView223() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblReportComment", "" & vbCrLf & "    SELECT VALUE -- Constructing tblReportComment" & vbCrLf & "        [Models.Store.tblReportComment](T1.tblReportComment_ReportComment, T1.tblReportComment_ReportCommentCategory, T1.tblReportComment_CommentText, T1.tblReportComment_Archive, T1.tblReportComment_Position)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ReportComment AS tblReportComment_ReportComment, " & vbCrLf & "            T.ReportCommentCategory AS tblReportComment_ReportCommentCategory, " & vbCrLf & "            T.CommentText AS tblReportComment_CommentText, " & vbCrLf & "            T.Archive AS tblReportComment_Archive, " & vbCrLf & "            T.Position AS tblReportComment_Position, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblReportComments AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Resource-repair view as one literal. ResourceID comes before ResourceRepairID in both the
    ''' select list and the constructor, so the argument order follows the select order.
    ''' </summary>
    Private Function GetView224() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' Worked trace: T.CostOfRepair becomes tblResourceRepair_CostOfRepair, is read as
        ' T1.tblResourceRepair_CostOfRepair, and fills the fifth constructor position.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceRepair", "" & vbCrLf & "    SELECT VALUE -- Constructing tblResourceRepair" & vbCrLf & "        [Models.Store.tblResourceRepair](T1.tblResourceRepair_ResourceID, T1.tblResourceRepair_ResourceRepairID, T1.tblResourceRepair_SentToRepair, T1.tblResourceRepair_ReturnedFromRepair, T1.tblResourceRepair_CostOfRepair, T1.tblResourceRepair_Notes, T1.tblResourceRepair_RepairerID)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ResourceID AS tblResourceRepair_ResourceID, " & vbCrLf & "            T.ResourceRepairID AS tblResourceRepair_ResourceRepairID, " & vbCrLf & "            T.SentToRepair AS tblResourceRepair_SentToRepair, " & vbCrLf & "            T.ReturnedFromRepair AS tblResourceRepair_ReturnedFromRepair, " & vbCrLf & "            T.CostOfRepair AS tblResourceRepair_CostOfRepair, " & vbCrLf & "            T.Notes AS tblResourceRepair_Notes, " & vbCrLf & "            T.RepairerID AS tblResourceRepair_RepairerID, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblResourceRepairs AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Subject view as one literal. Subject, SubjectDsc, Archive and AvailableOnline each keep one
    ''' position, and the constant _from0 is dropped by the outer constructor.
    ''' </summary>
    Private Function GetView225() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' The flag here is spelled AvailableOnline, while the remission view uses AvailableOnLine.
        ' Each view must use the exact property name of its own type.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubject", "" & vbCrLf & "    SELECT VALUE -- Constructing tblSubject" & vbCrLf & "        [Models.Store.tblSubject](T1.tblSubject_Subject, T1.tblSubject_SubjectDsc, T1.tblSubject_Archive, T1.tblSubject_AvailableOnline)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Subject AS tblSubject_Subject, " & vbCrLf & "            T.SubjectDsc AS tblSubject_SubjectDsc, " & vbCrLf & "            T.Archive AS tblSubject_Archive, " & vbCrLf & "            T.AvailableOnline AS tblSubject_AvailableOnline, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblSubjects AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Pay-scale view as one literal and the last view in this part of the class. IsHourlyRate and
    ''' PayScaleShortDsc are carried through unchanged along with the other columns.
    ''' </summary>
    Private Function GetView226() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' The constructor order is PayScale, PayScaleDsc, IsHourlyRate, Archive, PayScaleShortDsc,
        ' matching the select list. Adding a column means inserting it at the same index in both
        ' lists.
        result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPayScale", "" & vbCrLf & "    SELECT VALUE -- Constructing tblPayScale" & vbCrLf & "        [Models.Store.tblPayScale](T1.tblPayScale_PayScale, T1.tblPayScale_PayScaleDsc, T1.tblPayScale_IsHourlyRate, T1.tblPayScale_Archive, T1.tblPayScale_PayScaleShortDsc)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.PayScale AS tblPayScale_PayScale, " & vbCrLf & "            T.PayScaleDsc AS tblPayScale_PayScaleDsc, " & vbCrLf & "            T.IsHourlyRate AS tblPayScale_IsHourlyRate, " & vbCrLf & "            T.Archive AS tblPayScale_Archive, " & vbCrLf & "            T.PayScaleShortDsc AS tblPayScale_PayScaleShortDsc, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblPayScales AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
End Class
End Namespace
