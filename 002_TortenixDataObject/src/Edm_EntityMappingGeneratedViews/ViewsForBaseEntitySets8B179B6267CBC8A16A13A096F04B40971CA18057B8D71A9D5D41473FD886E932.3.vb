' Supplies Entity Framework with precompiled views. Each view describes one store table of
' ModelsStoreContainer in terms of the matching conceptual entity set in Entities. Each private
' GetView function returns a pair whose key is the store entity set's full name and whose value is
' an Entity SQL query. The functions share no state and none calls another, so their order does
' not matter. Every query has one shape: an inner SELECT reads each column of a single conceptual
' set and aliases it with the table prefix, and the outer SELECT VALUE passes those aliases by
' position to the store type's constructor.
Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Document-type view: five columns copied one for one, with no filter or join, so each
        ''' conceptual row yields exactly one store row.
        ''' </summary>
        Private Function GetView78() As KeyValuePair(Of String, String)
            ' The key must match the store entity set's full name, container then set, because the
            ' view is paired with its extent by that string. Entity Framework also checks a hash
            ' over all view text held by the container, so changing any character of these
            ' strings, whitespace included, without updating that hash stops the views from
            ' loading.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovDisclosureDocType", "
    SELECT VALUE -- Constructing tblGovDisclosureDocType
        [Models.Store.tblGovDisclosureDocType](T1.tblGovDisclosureDocType_GovDisclosureDocType, T1.tblGovDisclosureDocType_GovDisclosureDocTypeDsc, T1.tblGovDisclosureDocType_GovDisclosureDocTypeName, T1.tblGovDisclosureDocType_GovDocumentTypeImage, T1.tblGovDisclosureDocType_Archive)
    FROM (
        SELECT 
            T.GovDisclosureDocType AS tblGovDisclosureDocType_GovDisclosureDocType, 
            T.GovDisclosureDocTypeDsc AS tblGovDisclosureDocType_GovDisclosureDocTypeDsc, 
            T.GovDisclosureDocTypeName AS tblGovDisclosureDocType_GovDisclosureDocTypeName, 
            T.GovDocumentTypeImage AS tblGovDisclosureDocType_GovDocumentTypeImage, 
            T.Archive AS tblGovDisclosureDocType_Archive, 
            True AS _from0
        FROM Entities.tblGovDisclosureDocTypes AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Finish-reason lookup view with three columns: key, description and Archive. Positions,
        ''' governor types, job roles and leave reasons below share this layout.
        ''' </summary>
        Private Function GetView79() As KeyValuePair(Of String, String)
            ' The line break after "-- Constructing tblGovFinishReason" matters, because that
            ' Entity SQL comment runs to the end of its line. If the literal were joined into one
            ' line, the comment would swallow the constructor and FROM clause and leave an
            ' incomplete query.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovFinishReason", "
    SELECT VALUE -- Constructing tblGovFinishReason
        [Models.Store.tblGovFinishReason](T1.tblGovFinishReason_GovFinishReason, T1.tblGovFinishReason_GovFinishReasonDsc, T1.tblGovFinishReason_Archive)
    FROM (
        SELECT 
            T.GovFinishReason AS tblGovFinishReason_GovFinishReason, 
            T.GovFinishReasonDsc AS tblGovFinishReason_GovFinishReasonDsc, 
            T.Archive AS tblGovFinishReason_Archive, 
            True AS _from0
        FROM Entities.tblGovFinishReasons AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Meeting view: six columns, including StartDateTime and Duration, passed through
        ''' unchanged. The view does no conversion, so conceptual property types must already suit
        ''' the store columns.
        ''' </summary>
        Private Function GetView80() As KeyValuePair(Of String, String)
            ' Constructor arguments are bound by position, not by name. Swapping Title and
            ' Location in this list would still load if their types agree, but it would write each
            ' value into the other column.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovMeeting", "
    SELECT VALUE -- Constructing tblGovMeeting
        [Models.Store.tblGovMeeting](T1.tblGovMeeting_GovMeeting, T1.tblGovMeeting_SchoolID, T1.tblGovMeeting_Title, T1.tblGovMeeting_StartDateTime, T1.tblGovMeeting_Duration, T1.tblGovMeeting_Location)
    FROM (
        SELECT 
            T.GovMeeting AS tblGovMeeting_GovMeeting, 
            T.SchoolID AS tblGovMeeting_SchoolID, 
            T.Title AS tblGovMeeting_Title, 
            T.StartDateTime AS tblGovMeeting_StartDateTime, 
            T.Duration AS tblGovMeeting_Duration, 
            T.Location AS tblGovMeeting_Location, 
            True AS _from0
        FROM Entities.tblGovMeetings AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Attendee view: the meeting and governor references are copied as plain values, and the
        ''' view itself enforces no relationship between sets.
        ''' </summary>
        Private Function GetView81() As KeyValuePair(Of String, String)
            ' Worked trace: a conceptual row with GovMeetingAttendee 1, GovMeeting 7, Governor 3
            ' and Attended True passes through the inner SELECT under the prefixed aliases. The
            ' outer constructor then builds the store row (1, 7, 3, True).
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovMeetingAttendee", "
    SELECT VALUE -- Constructing tblGovMeetingAttendee
        [Models.Store.tblGovMeetingAttendee](T1.tblGovMeetingAttendee_GovMeetingAttendee, T1.tblGovMeetingAttendee_GovMeeting, T1.tblGovMeetingAttendee_Governor, T1.tblGovMeetingAttendee_Attended)
    FROM (
        SELECT 
            T.GovMeetingAttendee AS tblGovMeetingAttendee_GovMeetingAttendee, 
            T.GovMeeting AS tblGovMeetingAttendee_GovMeeting, 
            T.Governor AS tblGovMeetingAttendee_Governor, 
            T.Attended AS tblGovMeetingAttendee_Attended, 
            True AS _from0
        FROM Entities.tblGovMeetingAttendees AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Position lookup view, the same shape as the finish-reason view.
        ''' </summary>
        Private Function GetView82() As KeyValuePair(Of String, String)
            ' The inner column _from0 is always True and the outer constructor never reads it, so
            ' it adds nothing to the row built. It is a marker carried by every view in this
            ' class.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovPosition", "
    SELECT VALUE -- Constructing tblGovPosition
        [Models.Store.tblGovPosition](T1.tblGovPosition_GovPosition, T1.tblGovPosition_GovPositionDsc, T1.tblGovPosition_Archive)
    FROM (
        SELECT 
            T.GovPosition AS tblGovPosition_GovPosition, 
            T.GovPositionDsc AS tblGovPosition_GovPositionDsc, 
            T.Archive AS tblGovPosition_Archive, 
            True AS _from0
        FROM Entities.tblGovPositions AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Governor-type lookup view with the three-column layout.
        ''' </summary>
        Private Function GetView83() As KeyValuePair(Of String, String)
            ' The outer constructor sees inner columns only through their aliases. Renaming a
            ' column therefore means changing both its AS clause and its entry in the constructor
            ' list.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovType", "
    SELECT VALUE -- Constructing tblGovType
        [Models.Store.tblGovType](T1.tblGovType_GovType, T1.tblGovType_GovTypeDsc, T1.tblGovType_Archive)
    FROM (
        SELECT 
            T.GovType AS tblGovType_GovType, 
            T.GovTypeDsc AS tblGovType_GovTypeDsc, 
            T.Archive AS tblGovType_Archive, 
            True AS _from0
        FROM Entities.tblGovTypes AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Group membership view with fourteen columns, covering dates, pupil and group references,
        ''' leave reason, hire, direct debit and coach route details.
        ''' </summary>
        Private Function GetView84() As KeyValuePair(Of String, String)
            ' The fourteen aliases must stay aligned with the fourteen constructor arguments. A
            ' column added to the store table needs an entry in both places, at the matching
            ' position.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGroupMember", "
    SELECT VALUE -- Constructing tblGroupMember
        [Models.Store.tblGroupMember](T1.tblGroupMember_GroupMemberID, T1.tblGroupMember_Part, T1.tblGroupMember_StartDate, T1.tblGroupMember_FinishDate, T1.tblGroupMember_Notes, T1.tblGroupMember_GroupId, T1.tblGroupMember_PupilId, T1.tblGroupMember_Subject, T1.tblGroupMember_LeaveReason, T1.tblGroupMember_HireID, T1.tblGroupMember_PaidByDirectDebit, T1.tblGroupMember_CoachRoute, T1.tblGroupMember_CoachRouteStop, T1.tblGroupMember_BillingType)
    FROM (
        SELECT 
            T.GroupMemberID AS tblGroupMember_GroupMemberID, 
            T.Part AS tblGroupMember_Part, 
            T.StartDate AS tblGroupMember_StartDate, 
            T.FinishDate AS tblGroupMember_FinishDate, 
            T.Notes AS tblGroupMember_Notes, 
            T.GroupId AS tblGroupMember_GroupId, 
            T.PupilId AS tblGroupMember_PupilId, 
            T.Subject AS tblGroupMember_Subject, 
            T.LeaveReason AS tblGroupMember_LeaveReason, 
            T.HireID AS tblGroupMember_HireID, 
            T.PaidByDirectDebit AS tblGroupMember_PaidByDirectDebit, 
            T.CoachRoute AS tblGroupMember_CoachRoute, 
            T.CoachRouteStop AS tblGroupMember_CoachRouteStop, 
            T.BillingType AS tblGroupMember_BillingType, 
            True AS _from0
        FROM Entities.tblGroupMembers AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Billing period view, the widest here at twenty-five columns. It holds the query in a
        ''' local constant before building the pair, which gives the same result as the inline form
        ''' used elsewhere.
        ''' </summary>
        Private Function GetView85() As KeyValuePair(Of String, String)
            ' Amounts such as Charge, RemissionAmt, SponsorAmt and VATValue are copied as stored.
            ' The view computes no totals, so the store row carries exactly the conceptual
            ' entity's values.
            Const view As String = "
    SELECT VALUE -- Constructing tblGroupMemberBillingPeriod
        [Models.Store.tblGroupMemberBillingPeriod](T1.tblGroupMemberBillingPeriod_GroupMemberBillingPeriod, T1.tblGroupMemberBillingPeriod_GroupMemberID, T1.tblGroupMemberBillingPeriod_BillingPeriod, T1.tblGroupMemberBillingPeriod_BillingFromDate, T1.tblGroupMemberBillingPeriod_Charge, T1.tblGroupMemberBillingPeriod_PayerRemissionAmt, T1.tblGroupMemberBillingPeriod_RemissionAmt, T1.tblGroupMemberBillingPeriod_SponsorAmt, T1.tblGroupMemberBillingPeriod_SiblingDiscountAmt, T1.tblGroupMemberBillingPeriod_EnrolmentFee, T1.tblGroupMemberBillingPeriod_MultiMemberDiscount, T1.tblGroupMemberBillingPeriod_CoachFee, T1.tblGroupMemberBillingPeriod_GoodsValue, T1.tblGroupMemberBillingPeriod_VATValue, T1.tblGroupMemberBillingPeriod_Status, T1.tblGroupMemberBillingPeriod_CalculationDsc, T1.tblGroupMemberBillingPeriod_BillingNarrative, T1.tblGroupMemberBillingPeriod_Debtor, T1.tblGroupMemberBillingPeriod_ActivityRate, T1.tblGroupMemberBillingPeriod_PayerRemission, T1.tblGroupMemberBillingPeriod_Remission, T1.tblGroupMemberBillingPeriod_Sponsor, T1.tblGroupMemberBillingPeriod_SponsorInvoiceTransID, T1.tblGroupMemberBillingPeriod_InvoiceTransID, T1.tblGroupMemberBillingPeriod_Funding)
    FROM (
        SELECT 
            T.GroupMemberBillingPeriod AS tblGroupMemberBillingPeriod_GroupMemberBillingPeriod, 
            T.GroupMemberID AS tblGroupMemberBillingPeriod_GroupMemberID, 
            T.BillingPeriod AS tblGroupMemberBillingPeriod_BillingPeriod, 
            T.BillingFromDate AS tblGroupMemberBillingPeriod_BillingFromDate, 
            T.Charge AS tblGroupMemberBillingPeriod_Charge, 
            T.PayerRemissionAmt AS tblGroupMemberBillingPeriod_PayerRemissionAmt, 
            T.RemissionAmt AS tblGroupMemberBillingPeriod_RemissionAmt, 
            T.SponsorAmt AS tblGroupMemberBillingPeriod_SponsorAmt, 
            T.SiblingDiscountAmt AS tblGroupMemberBillingPeriod_SiblingDiscountAmt, 
            T.EnrolmentFee AS tblGroupMemberBillingPeriod_EnrolmentFee, 
            T.MultiMemberDiscount AS tblGroupMemberBillingPeriod_MultiMemberDiscount, 
            T.CoachFee AS tblGroupMemberBillingPeriod_CoachFee, 
            T.GoodsValue AS tblGroupMemberBillingPeriod_GoodsValue, 
            T.VATValue AS tblGroupMemberBillingPeriod_VATValue, 
            T.Status AS tblGroupMemberBillingPeriod_Status, 
            T.CalculationDsc AS tblGroupMemberBillingPeriod_CalculationDsc, 
            T.BillingNarrative AS tblGroupMemberBillingPeriod_BillingNarrative, 
            T.Debtor AS tblGroupMemberBillingPeriod_Debtor, 
            T.ActivityRate AS tblGroupMemberBillingPeriod_ActivityRate, 
            T.PayerRemission AS tblGroupMemberBillingPeriod_PayerRemission, 
            T.Remission AS tblGroupMemberBillingPeriod_Remission, 
            T.Sponsor AS tblGroupMemberBillingPeriod_Sponsor, 
            T.SponsorInvoiceTransID AS tblGroupMemberBillingPeriod_SponsorInvoiceTransID, 
            T.InvoiceTransID AS tblGroupMemberBillingPeriod_InvoiceTransID, 
            T.Funding AS tblGroupMemberBillingPeriod_Funding, 
            True AS _from0
        FROM Entities.tblGroupMemberBillingPeriods AS T
    ) AS T1"
            ' The key names the store set in singular form, tblGroupMemberBillingPeriod, while the
            ' FROM clause reads the plural conceptual set. The two names are matched
            ' independently.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGroupMemberBillingPeriod", view)
        End Function

        ''' <summary>
        ''' Interest-paid view: TransID, date, value, narrative and bank.
        ''' </summary>
        Private Function GetView86() As KeyValuePair(Of String, String)
            ' The source set is the type name plus "s" (tblInterestPaids) rather than an English
            ' plural, so copy the conceptual set name exactly instead of deriving it.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblInterestPaid", "
    SELECT VALUE -- Constructing tblInterestPaid
        [Models.Store.tblInterestPaid](T1.tblInterestPaid_TransID, T1.tblInterestPaid_TransDate, T1.tblInterestPaid_TransValue, T1.tblInterestPaid_Narrative, T1.tblInterestPaid_Bank)
    FROM (
        SELECT 
            T.TransID AS tblInterestPaid_TransID, 
            T.TransDate AS tblInterestPaid_TransDate, 
            T.TransValue AS tblInterestPaid_TransValue, 
            T.Narrative AS tblInterestPaid_Narrative, 
            T.Bank AS tblInterestPaid_Bank, 
            True AS _from0
        FROM Entities.tblInterestPaids AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Interest-received view; it differs from the interest-paid view only in its type, set and
        ''' alias names.
        ''' </summary>
        Private Function GetView87() As KeyValuePair(Of String, String)
            ' Alias rule, worked: T.TransValue becomes tblInterestReceived_TransValue and is
            ' passed as the third constructor argument, matching the store type's third property.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblInterestReceived", "
    SELECT VALUE -- Constructing tblInterestReceived
        [Models.Store.tblInterestReceived](T1.tblInterestReceived_TransID, T1.tblInterestReceived_TransDate, T1.tblInterestReceived_TransValue, T1.tblInterestReceived_Narrative, T1.tblInterestReceived_Bank)
    FROM (
        SELECT 
            T.TransID AS tblInterestReceived_TransID, 
            T.TransDate AS tblInterestReceived_TransDate, 
            T.TransValue AS tblInterestReceived_TransValue, 
            T.Narrative AS tblInterestReceived_Narrative, 
            T.Bank AS tblInterestReceived_Bank, 
            True AS _from0
        FROM Entities.tblInterestReceiveds AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Internal billing header view with seven columns, carrying both TransDate and ExportDate.
        ''' </summary>
        Private Function GetView88() As KeyValuePair(Of String, String)
            ' There is no WHERE clause, so rows appear in the view whether or not ExportDate holds
            ' a value.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblInternalBilling", "
    SELECT VALUE -- Constructing tblInternalBilling
        [Models.Store.tblInternalBilling](T1.tblInternalBilling_TransID, T1.tblInternalBilling_TransDate, T1.tblInternalBilling_ExportDate, T1.tblInternalBilling_TransValue, T1.tblInternalBilling_Header, T1.tblInternalBilling_BillingPeriod, T1.tblInternalBilling_Debtor)
    FROM (
        SELECT 
            T.TransID AS tblInternalBilling_TransID, 
            T.TransDate AS tblInternalBilling_TransDate, 
            T.ExportDate AS tblInternalBilling_ExportDate, 
            T.TransValue AS tblInternalBilling_TransValue, 
            T.Header AS tblInternalBilling_Header, 
            T.BillingPeriod AS tblInternalBilling_BillingPeriod, 
            T.Debtor AS tblInternalBilling_Debtor, 
            True AS _from0
        FROM Entities.tblInternalBillings AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Internal billing line view with thirteen columns; TransID and LedgerCodeID are carried
        ''' as plain values.
        ''' </summary>
        Private Function GetView89() As KeyValuePair(Of String, String)
            ' VATRate and VATValue are both copied as stored. The view does not recompute either
            ' from the other or from GoodsValue.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblInternalBillingLine", "
    SELECT VALUE -- Constructing tblInternalBillingLine
        [Models.Store.tblInternalBillingLine](T1.tblInternalBillingLine_TransLineID, T1.tblInternalBillingLine_TransID, T1.tblInternalBillingLine_TransLineNo, T1.tblInternalBillingLine_AccountNo, T1.tblInternalBillingLine_GoodsValue, T1.tblInternalBillingLine_SourceType, T1.tblInternalBillingLine_SourceID, T1.tblInternalBillingLine_VATCode, T1.tblInternalBillingLine_VATRate, T1.tblInternalBillingLine_VATValue, T1.tblInternalBillingLine_Narrative, T1.tblInternalBillingLine_Department, T1.tblInternalBillingLine_LedgerCodeID)
    FROM (
        SELECT 
            T.TransLineID AS tblInternalBillingLine_TransLineID, 
            T.TransID AS tblInternalBillingLine_TransID, 
            T.TransLineNo AS tblInternalBillingLine_TransLineNo, 
            T.AccountNo AS tblInternalBillingLine_AccountNo, 
            T.GoodsValue AS tblInternalBillingLine_GoodsValue, 
            T.SourceType AS tblInternalBillingLine_SourceType, 
            T.SourceID AS tblInternalBillingLine_SourceID, 
            T.VATCode AS tblInternalBillingLine_VATCode, 
            T.VATRate AS tblInternalBillingLine_VATRate, 
            T.VATValue AS tblInternalBillingLine_VATValue, 
            T.Narrative AS tblInternalBillingLine_Narrative, 
            T.Department AS tblInternalBillingLine_Department, 
            T.LedgerCodeID AS tblInternalBillingLine_LedgerCodeID, 
            True AS _from0
        FROM Entities.tblInternalBillingLines AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Job-role lookup view with three columns.
        ''' </summary>
        Private Function GetView90() As KeyValuePair(Of String, String)
            ' Archive is selected but not filtered on, so archived rows appear in this view like
            ' any others; the same holds for every lookup here.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblJobRole", "
    SELECT VALUE -- Constructing tblJobRole
        [Models.Store.tblJobRole](T1.tblJobRole_JobRole, T1.tblJobRole_JobRoleDsc, T1.tblJobRole_Archive)
    FROM (
        SELECT 
            T.JobRole AS tblJobRole_JobRole, 
            T.JobRoleDsc AS tblJobRole_JobRoleDsc, 
            T.Archive AS tblJobRole_Archive, 
            True AS _from0
        FROM Entities.tblJobRoles AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Journal header view: four columns, including the RequiresFinanceSync flag that ledger
        ''' codes also carry.
        ''' </summary>
        Private Function GetView91() As KeyValuePair(Of String, String)
            ' TransDate is second in the constructor and TransNo is third. The list follows the
            ' store type's property order rather than any grouping by name.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblJournal", "
    SELECT VALUE -- Constructing tblJournal
        [Models.Store.tblJournal](T1.tblJournal_TransID, T1.tblJournal_TransDate, T1.tblJournal_TransNo, T1.tblJournal_RequiresFinanceSync)
    FROM (
        SELECT 
            T.TransID AS tblJournal_TransID, 
            T.TransDate AS tblJournal_TransDate, 
            T.TransNo AS tblJournal_TransNo, 
            T.RequiresFinanceSync AS tblJournal_RequiresFinanceSync, 
            True AS _from0
        FROM Entities.tblJournals AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Journal line view with thirteen columns, including AccountType, AccountNo and
        ''' InvoiceSetID.
        ''' </summary>
        Private Function GetView92() As KeyValuePair(Of String, String)
            ' TransLineID sits ninth in the argument list, after CreditReason, not first. Placing
            ' a new column anywhere but its real position shifts every later value into the wrong
            ' property.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblJournalLine", "
    SELECT VALUE -- Constructing tblJournalLine
        [Models.Store.tblJournalLine](T1.tblJournalLine_TransID, T1.tblJournalLine_TransLineNo, T1.tblJournalLine_TransDate, T1.tblJournalLine_BillingPeriod, T1.tblJournalLine_TransValue, T1.tblJournalLine_Narrative, T1.tblJournalLine_Department, T1.tblJournalLine_CreditReason, T1.tblJournalLine_TransLineID, T1.tblJournalLine_LedgerCodeId, T1.tblJournalLine_AccountType, T1.tblJournalLine_AccountNo, T1.tblJournalLine_InvoiceSetID)
    FROM (
        SELECT 
            T.TransID AS tblJournalLine_TransID, 
            T.TransLineNo AS tblJournalLine_TransLineNo, 
            T.TransDate AS tblJournalLine_TransDate, 
            T.BillingPeriod AS tblJournalLine_BillingPeriod, 
            T.TransValue AS tblJournalLine_TransValue, 
            T.Narrative AS tblJournalLine_Narrative, 
            T.Department AS tblJournalLine_Department, 
            T.CreditReason AS tblJournalLine_CreditReason, 
            T.TransLineID AS tblJournalLine_TransLineID, 
            T.LedgerCodeId AS tblJournalLine_LedgerCodeId, 
            T.AccountType AS tblJournalLine_AccountType, 
            T.AccountNo AS tblJournalLine_AccountNo, 
            T.InvoiceSetID AS tblJournalLine_InvoiceSetID, 
            True AS _from0
        FROM Entities.tblJournalLines AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Leave-reason lookup view; its key name matches the LeaveReason column copied in the
        ''' group member view.
        ''' </summary>
        Private Function GetView93() As KeyValuePair(Of String, String)
            ' The number of aliases must equal the number of properties on the store type. A
            ' mismatch makes the view invalid when Entity Framework loads it.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblLeaveReason", "
    SELECT VALUE -- Constructing tblLeaveReason
        [Models.Store.tblLeaveReason](T1.tblLeaveReason_LeaveReason, T1.tblLeaveReason_LeaveReasonDsc, T1.tblLeaveReason_Archive)
    FROM (
        SELECT 
            T.LeaveReason AS tblLeaveReason_LeaveReason, 
            T.LeaveReasonDsc AS tblLeaveReason_LeaveReasonDsc, 
            T.Archive AS tblLeaveReason_Archive, 
            True AS _from0
        FROM Entities.tblLeaveReasons AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Ledger-code view with six columns: a long and a short description, the sync flag, an
        ''' external sync code and Archive.
        ''' </summary>
        Private Function GetView94() As KeyValuePair(Of String, String)
            ' The key is spelled LedgerCodeId here and on journal lines, but LedgerCodeID on
            ' internal billing lines. Take each alias's spelling from its own entity, not from a
            ' neighbouring view.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblLedgerCode", "
    SELECT VALUE -- Constructing tblLedgerCode
        [Models.Store.tblLedgerCode](T1.tblLedgerCode_LedgerCodeId, T1.tblLedgerCode_LedgerCodeDsc, T1.tblLedgerCode_LedgerCodeShortDsc, T1.tblLedgerCode_RequiresFinanceSync, T1.tblLedgerCode_ExternalSyncCode, T1.tblLedgerCode_Archive)
    FROM (
        SELECT 
            T.LedgerCodeId AS tblLedgerCode_LedgerCodeId, 
            T.LedgerCodeDsc AS tblLedgerCode_LedgerCodeDsc, 
            T.LedgerCodeShortDsc AS tblLedgerCode_LedgerCodeShortDsc, 
            T.RequiresFinanceSync AS tblLedgerCode_RequiresFinanceSync, 
            T.ExternalSyncCode AS tblLedgerCode_ExternalSyncCode, 
            T.Archive AS tblLedgerCode_Archive, 
            True AS _from0
        FROM Entities.tblLedgerCodes AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Prospectus view: ID, description and Archive.
        ''' </summary>
        Private Function GetView95() As KeyValuePair(Of String, String)
            ' Unlike most sets, the source set tblLiveProspectus has the same name as its type, so
            ' the FROM clause has no added suffix.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblLiveProspectus", "
    SELECT VALUE -- Constructing tblLiveProspectus
        [Models.Store.tblLiveProspectus](T1.tblLiveProspectus_ProspectusID, T1.tblLiveProspectus_ProspectusDsc, T1.tblLiveProspectus_Archive)
    FROM (
        SELECT 
            T.ProspectusID AS tblLiveProspectus_ProspectusID, 
            T.ProspectusDsc AS tblLiveProspectus_ProspectusDsc, 
            T.Archive AS tblLiveProspectus_Archive, 
            True AS _from0
        FROM Entities.tblLiveProspectus AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Prospectus activity view with eleven columns, including four numbered rates,
        ''' ActivityRate1 to ActivityRate4.
        ''' </summary>
        Private Function GetView96() As KeyValuePair(Of String, String)
            ' The four rates are constructor arguments five to eight. A swap among them still
            ' loads if their types agree, but it stores each rate in the wrong column.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblLiveProspectusActivity", "
    SELECT VALUE -- Constructing tblLiveProspectusActivity
        [Models.Store.tblLiveProspectusActivity](T1.tblLiveProspectusActivity_ProspectusActivityID, T1.tblLiveProspectusActivity_ProspectusID, T1.tblLiveProspectusActivity_Activity, T1.tblLiveProspectusActivity_BillingType, T1.tblLiveProspectusActivity_ActivityRate1, T1.tblLiveProspectusActivity_ActivityRate2, T1.tblLiveProspectusActivity_ActivityRate3, T1.tblLiveProspectusActivity_ActivityRate4, T1.tblLiveProspectusActivity_Subject, T1.tblLiveProspectusActivity_Active, T1.tblLiveProspectusActivity_HireAvailable)
    FROM (
        SELECT 
            T.ProspectusActivityID AS tblLiveProspectusActivity_ProspectusActivityID, 
            T.ProspectusID AS tblLiveProspectusActivity_ProspectusID, 
            T.Activity AS tblLiveProspectusActivity_Activity, 
            T.BillingType AS tblLiveProspectusActivity_BillingType, 
            T.ActivityRate1 AS tblLiveProspectusActivity_ActivityRate1, 
            T.ActivityRate2 AS tblLiveProspectusActivity_ActivityRate2, 
            T.ActivityRate3 AS tblLiveProspectusActivity_ActivityRate3, 
            T.ActivityRate4 AS tblLiveProspectusActivity_ActivityRate4, 
            T.Subject AS tblLiveProspectusActivity_Subject, 
            T.Active AS tblLiveProspectusActivity_Active, 
            T.HireAvailable AS tblLiveProspectusActivity_HireAvailable, 
            True AS _from0
        FROM Entities.tblLiveProspectusActivities AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Media view with five columns; MediaType is copied as a plain value.
        ''' </summary>
        Private Function GetView97() As KeyValuePair(Of String, String)
            ' FROM names the conceptual entity set, tblMedias, while the constructor names the
            ' store type, tblMedia. The two names come from different models.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblMedia", "
    SELECT VALUE -- Constructing tblMedia
        [Models.Store.tblMedia](T1.tblMedia_MediaID, T1.tblMedia_Length, T1.tblMedia_Status, T1.tblMedia_MediaName, T1.tblMedia_MediaType)
    FROM (
        SELECT 
            T.MediaID AS tblMedia_MediaID, 
            T.Length AS tblMedia_Length, 
            T.Status AS tblMedia_Status, 
            T.MediaName AS tblMedia_MediaName, 
            T.MediaType AS tblMedia_MediaType, 
            True AS _from0
        FROM Entities.tblMedias AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Media-type view, the smallest here: a key and a description, with no Archive column,
        ''' unlike the other lookups.
        ''' </summary>
        Private Function GetView98() As KeyValuePair(Of String, String)
            ' Even with two arguments the constructor still binds by position, and the unread
            ' _from0 marker is present here as well.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblMediaType", "
    SELECT VALUE -- Constructing tblMediaType
        [Models.Store.tblMediaType](T1.tblMediaType_MediaType, T1.tblMediaType_MediaTypeDsc)
    FROM (
        SELECT 
            T.MediaType AS tblMediaType_MediaType, 
            T.MediaTypeDsc AS tblMediaType_MediaTypeDsc, 
            True AS _from0
        FROM Entities.tblMediaTypes AS T
    ) AS T1")
        End Function

    End Class

End Namespace
