' Supplies Entity SQL view definitions to the Entity Framework view container base class, one per
' store entity set. Each private GetViewNNN function returns a pair: the key
' ModelsStoreContainer.<table> and a query. The query reads every column of the matching
' conceptual set Entities.<set> and rebuilds one Models.Store.<table> row per source row. Short
' queries are single string literals, while long ones are assembled with a StringBuilder from
' fixed chunks appended in order. The functions share no state, so they can run in any order, and
' each call builds its string anew.
Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the tblResourceLocation view in two layers. The inner SELECT renames each column of
    ''' Entities.tblResourceLocations to tblResourceLocation_&lt;column&gt;. The outer SELECT VALUE
    ''' passes those aliases to the store type constructor. Entity SQL constructor arguments are
    ''' matched by position, so the order ResourceLocation, ResourceLocationDsc, Archive must follow
    ''' the member order of Models.Store.tblResourceLocation.
    ''' </summary>
    Private Function GetView145() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        ' The key names the store-side extent, container then set joined by a dot. The FROM clause
        ' instead reads the conceptual set, whose name here is plural (tblResourceLocations
        ' against tblResourceLocation), so the two names cannot be derived from each other.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceLocation", "
    SELECT VALUE -- Constructing tblResourceLocation
        [Models.Store.tblResourceLocation](T1.tblResourceLocation_ResourceLocation, T1.tblResourceLocation_ResourceLocationDsc, T1.tblResourceLocation_Archive)
    FROM (
        SELECT 
            T.ResourceLocation AS tblResourceLocation_ResourceLocation, 
            T.ResourceLocationDsc AS tblResourceLocation_ResourceLocationDsc, 
            T.Archive AS tblResourceLocation_Archive, 
            True AS _from0
        FROM Entities.tblResourceLocations AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Same two-layer shape with four columns. A source row with ResourceType, ResourceTypeDsc,
    ''' ResourceGroup and Archive becomes a four-argument constructor call in exactly that order. If
    ''' a column is added, it must go into both the inner alias list and the outer argument list.
    ''' </summary>
    Private Function GetView146() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        ' Each outer reference T1.tblResourceType_X must spell an alias that the inner SELECT
        ' defines. Renaming an alias on one side only leaves the outer query pointing at a name
        ' that does not exist.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblResourceType", "
    SELECT VALUE -- Constructing tblResourceType
        [Models.Store.tblResourceType](T1.tblResourceType_ResourceType, T1.tblResourceType_ResourceTypeDsc, T1.tblResourceType_ResourceGroup, T1.tblResourceType_Archive)
    FROM (
        SELECT 
            T.ResourceType AS tblResourceType_ResourceType, 
            T.ResourceTypeDsc AS tblResourceType_ResourceTypeDsc, 
            T.ResourceGroup AS tblResourceType_ResourceGroup, 
            T.Archive AS tblResourceType_Archive, 
            True AS _from0
        FROM Entities.tblResourceTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps returned receipts with six columns, from TransID through Debtor. The query has no WHERE
    ''' clause, so every row of Entities.tblReturnedReceipts yields exactly one store row, and an
    ''' empty source set yields an empty view rather than an error.
    ''' </summary>
    Private Function GetView147() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        ' The literal starts with a line break and keeps its indentation, so the returned text
        ' carries that leading whitespace. The "-- Constructing" text is an Entity SQL line
        ' comment and is not part of the query logic.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblReturnedReceipt", "
    SELECT VALUE -- Constructing tblReturnedReceipt
        [Models.Store.tblReturnedReceipt](T1.tblReturnedReceipt_TransID, T1.tblReturnedReceipt_TransDate, T1.tblReturnedReceipt_TransValue, T1.tblReturnedReceipt_Narrative, T1.tblReturnedReceipt_Bank, T1.tblReturnedReceipt_Debtor)
    FROM (
        SELECT 
            T.TransID AS tblReturnedReceipt_TransID, 
            T.TransDate AS tblReturnedReceipt_TransDate, 
            T.TransValue AS tblReturnedReceipt_TransValue, 
            T.Narrative AS tblReturnedReceipt_Narrative, 
            T.Bank AS tblReturnedReceipt_Bank, 
            T.Debtor AS tblReturnedReceipt_Debtor, 
            True AS _from0
        FROM Entities.tblReturnedReceipts AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps schedules with seven columns. Time-like values such as CreateDateTime, Duration,
    ''' FirstLessonTime and FirstLessonDay are copied unchanged. Type compatibility between each
    ''' conceptual property and its store column is therefore left to the constructor.
    ''' </summary>
    Private Function GetView148() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        ' Like every view in this class, the inner SELECT also projects the constant True AS
        ' _from0. The outer constructor does not read it, so a store row is built from the table's
        ' own columns only.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSchedule", "
    SELECT VALUE -- Constructing tblSchedule
        [Models.Store.tblSchedule](T1.tblSchedule_Schedule, T1.tblSchedule_Provision, T1.tblSchedule_CreateDateTime, T1.tblSchedule_Duration, T1.tblSchedule_FirstLessonTime, T1.tblSchedule_FirstLessonDay, T1.tblSchedule_NoOfSessions)
    FROM (
        SELECT 
            T.Schedule AS tblSchedule_Schedule, 
            T.Provision AS tblSchedule_Provision, 
            T.CreateDateTime AS tblSchedule_CreateDateTime, 
            T.Duration AS tblSchedule_Duration, 
            T.FirstLessonTime AS tblSchedule_FirstLessonTime, 
            T.FirstLessonDay AS tblSchedule_FirstLessonDay, 
            T.NoOfSessions AS tblSchedule_NoOfSessions, 
            True AS _from0
        FROM Entities.tblSchedules AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblSchoolBilling view, whose 20 columns make the text long enough to be assembled
    ''' piece by piece. The resulting query has the same structure as the single-literal views:
    ''' aliased inner SELECT, positional constructor, one store row per conceptual row.
    ''' </summary>
    Private Function GetView149() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim stringBuilder As System.Text.StringBuilder
        ' The 2085 passed here is only the builder's starting capacity. If the appended text is
        ' longer, the buffer grows; if it is shorter, the result is unaffected. Editing the query
        ' therefore does not require changing this number for correctness.
        stringBuilder = New System.Text.StringBuilder(2085)
        ' Chunks are cut at fixed character counts, not at word boundaries, so identifiers span
        ' appends. For example, "[Models.Store.tblSc" followed by "hoolBilling]" yields
        ' [Models.Store.tblSchoolBilling]. Inserting a separator or reordering appends would
        ' corrupt such names.
        stringBuilder.Append("
    SELECT VALUE -- Constructing tblSchoolBilling
        [Models.Store.tblSc")
        stringBuilder.Append("hoolBilling](T1.tblSchoolBilling_SchoolBilling, T1.tblSchoolBilling_BillingDate,")
        stringBuilder.Append(" T1.tblSchoolBilling_RecordType, T1.tblSchoolBilling_SubRecordType, T1.tblSchool")
        stringBuilder.Append("Billing_SourceType, T1.tblSchoolBilling_SourceID, T1.tblSchoolBilling_SubSourceI")
        stringBuilder.Append("D, T1.tblSchoolBilling_BillingPeriod, T1.tblSchoolBilling_Duration, T1.tblSchool")
        stringBuilder.Append("Billing_Sessions, T1.tblSchoolBilling_Cost, T1.tblSchoolBilling_Narrative1, T1.t")
        stringBuilder.Append("blSchoolBilling_Narrative2, T1.tblSchoolBilling_StartDate, T1.tblSchoolBilling_I")
        stringBuilder.Append("nvoiceTransID, T1.tblSchoolBilling_SchoolID, T1.tblSchoolBilling_InternalBilling")
        stringBuilder.Append("ID, T1.tblSchoolBilling_LedgerCode, T1.tblSchoolBilling_DiscountPercentage, T1.t")
        ' This chunk closes the 20-argument constructor list after DiscountAmount and opens the
        ' inner SELECT. The argument order, from SchoolBilling through DiscountAmount, must match
        ' the alias order that follows and the store type's member order.
        stringBuilder.Append("blSchoolBilling_DiscountAmount)
    FROM (
        SELECT 
            T.Scho")
        ' The "T.Scho" + "olBilling" split joins to T.SchoolBilling, the first inner column. From
        ' here on, each chunk continues mid-token from the previous one.
        stringBuilder.Append("olBilling AS tblSchoolBilling_SchoolBilling, 
            T.BillingDate AS tblS")
        stringBuilder.Append("choolBilling_BillingDate, 
            T.RecordType AS tblSchoolBilling_RecordT")
        stringBuilder.Append("ype, 
            T.SubRecordType AS tblSchoolBilling_SubRecordType, 
        ")
        stringBuilder.Append("    T.SourceType AS tblSchoolBilling_SourceType, 
            T.SourceID AS tbl")
        stringBuilder.Append("SchoolBilling_SourceID, 
            T.SubSourceID AS tblSchoolBilling_SubSourc")
        stringBuilder.Append("eID, 
            T.BillingPeriod AS tblSchoolBilling_BillingPeriod, 
        ")
        stringBuilder.Append("    T.Duration AS tblSchoolBilling_Duration, 
            T.Sessions AS tblScho")
        stringBuilder.Append("olBilling_Sessions, 
            T.Cost AS tblSchoolBilling_Cost, 
           ")
        stringBuilder.Append(" T.Narrative1 AS tblSchoolBilling_Narrative1, 
            T.Narrative2 AS tblS")
        stringBuilder.Append("choolBilling_Narrative2, 
            T.StartDate AS tblSchoolBilling_StartDate")
        stringBuilder.Append(", 
            T.InvoiceTransID AS tblSchoolBilling_InvoiceTransID, 
         ")
        stringBuilder.Append("   T.SchoolID AS tblSchoolBilling_SchoolID, 
            T.InternalBillingID AS")
        stringBuilder.Append(" tblSchoolBilling_InternalBillingID, 
            T.LedgerCode AS tblSchoolBill")
        stringBuilder.Append("ing_LedgerCode, 
            T.DiscountPercentage AS tblSchoolBilling_DiscountP")
        stringBuilder.Append("ercentage, 
            T.DiscountAmount AS tblSchoolBilling_DiscountAmount, 
")
        ' Final column chunks end with the constant _from0 and the source set
        ' Entities.tblSchoolBillings, which is the plural form of the store name used in the key.
        stringBuilder.Append("            True AS _from0
        FROM Entities.tblSchoolBillings AS T
    ) ")
        stringBuilder.Append("AS T1")
        ' ToString joins all chunks into one query string. Only then is it paired with the key, so
        ' the key itself is never split.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSchoolBilling", stringBuilder.ToString)
        Return result
    End Function

    ''' <summary>
    ''' Maps school types with three columns: SchoolType, SchoolTypeDsc, Archive. Its pattern is
    ''' identical to the resource location view, differing only in table and column names.
    ''' </summary>
    Private Function GetView150() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSchoolType", "
    SELECT VALUE -- Constructing tblSchoolType
        [Models.Store.tblSchoolType](T1.tblSchoolType_SchoolType, T1.tblSchoolType_SchoolTypeDsc, T1.tblSchoolType_Archive)
    FROM (
        SELECT 
            T.SchoolType AS tblSchoolType_SchoolType, 
            T.SchoolTypeDsc AS tblSchoolType_SchoolTypeDsc, 
            T.Archive AS tblSchoolType_Archive, 
            True AS _from0
        FROM Entities.tblSchoolTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps the SMS log with 11 columns, MessageID through SendErrorMessage. Aliases copy each
    ''' column name verbatim, including mixed casing such as ServerMessageId beside MessageID. Each
    ''' name must match the conceptual property exactly as written.
    ''' </summary>
    Private Function GetView151() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        ' The constructor takes all 11 aliases in order. Delivery fields (DeliveryStatus,
        ' DeliveryNotificationDate) and send fields (SentStatus, SendErrorMessage) are copied
        ' unchanged, with no defaults supplied for nulls.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSMSLog", "
    SELECT VALUE -- Constructing tblSMSLog
        [Models.Store.tblSMSLog](T1.tblSMSLog_MessageID, T1.tblSMSLog_SentDateTime, T1.tblSMSLog_TelNo, T1.tblSMSLog_Message, T1.tblSMSLog_ContactID, T1.tblSMSLog_UserID, T1.tblSMSLog_ServerMessageId, T1.tblSMSLog_DeliveryStatus, T1.tblSMSLog_DeliveryNotificationDate, T1.tblSMSLog_SentStatus, T1.tblSMSLog_SendErrorMessage)
    FROM (
        SELECT 
            T.MessageID AS tblSMSLog_MessageID, 
            T.SentDateTime AS tblSMSLog_SentDateTime, 
            T.TelNo AS tblSMSLog_TelNo, 
            T.Message AS tblSMSLog_Message, 
            T.ContactID AS tblSMSLog_ContactID, 
            T.UserID AS tblSMSLog_UserID, 
            T.ServerMessageId AS tblSMSLog_ServerMessageId, 
            T.DeliveryStatus AS tblSMSLog_DeliveryStatus, 
            T.DeliveryNotificationDate AS tblSMSLog_DeliveryNotificationDate, 
            T.SentStatus AS tblSMSLog_SentStatus, 
            T.SendErrorMessage AS tblSMSLog_SendErrorMessage, 
            True AS _from0
        FROM Entities.tblSMSLogs AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps SMS replies with four columns. The source set is Entities.tblSMSReplies, with a "-ies"
    ''' plural, while the key keeps the singular tblSMSReply. The FROM name and the key name must
    ''' each be kept as they are.
    ''' </summary>
    Private Function GetView152() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSMSReply", "
    SELECT VALUE -- Constructing tblSMSReply
        [Models.Store.tblSMSReply](T1.tblSMSReply_SMSReplyID, T1.tblSMSReply_MessageID, T1.tblSMSReply_Message, T1.tblSMSReply_ReplyDate)
    FROM (
        SELECT 
            T.SMSReplyID AS tblSMSReply_SMSReplyID, 
            T.MessageID AS tblSMSReply_MessageID, 
            T.Message AS tblSMSReply_Message, 
            T.ReplyDate AS tblSMSReply_ReplyDate, 
            True AS _from0
        FROM Entities.tblSMSReplies AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps sponsors with six columns. Sponsor, SponsorDsc, SponsorType, Amount, Debtor and Archive
    ''' reach the constructor in that order, with no filtering and no computed values.
    ''' </summary>
    Private Function GetView153() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSponsor", "
    SELECT VALUE -- Constructing tblSponsor
        [Models.Store.tblSponsor](T1.tblSponsor_Sponsor, T1.tblSponsor_SponsorDsc, T1.tblSponsor_SponsorType, T1.tblSponsor_Amount, T1.tblSponsor_Debtor, T1.tblSponsor_Archive)
    FROM (
        SELECT 
            T.Sponsor AS tblSponsor_Sponsor, 
            T.SponsorDsc AS tblSponsor_SponsorDsc, 
            T.SponsorType AS tblSponsor_SponsorType, 
            T.Amount AS tblSponsor_Amount, 
            T.Debtor AS tblSponsor_Debtor, 
            T.Archive AS tblSponsor_Archive, 
            True AS _from0
        FROM Entities.tblSponsors AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps subscriptions with nine columns. LedgerCodeID and Department follow Archive, so
    ''' appending a new column means placing it consistently at the same position in both the inner
    ''' and outer lists.
    ''' </summary>
    Private Function GetView154() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubscription", "
    SELECT VALUE -- Constructing tblSubscription
        [Models.Store.tblSubscription](T1.tblSubscription_SubscriptionId, T1.tblSubscription_Name, T1.tblSubscription_BillingType, T1.tblSubscription_ActivityRate, T1.tblSubscription_CentreAttendance, T1.tblSubscription_GroupMembership, T1.tblSubscription_Archive, T1.tblSubscription_LedgerCodeID, T1.tblSubscription_Department)
    FROM (
        SELECT 
            T.SubscriptionId AS tblSubscription_SubscriptionId, 
            T.Name AS tblSubscription_Name, 
            T.BillingType AS tblSubscription_BillingType, 
            T.ActivityRate AS tblSubscription_ActivityRate, 
            T.CentreAttendance AS tblSubscription_CentreAttendance, 
            T.GroupMembership AS tblSubscription_GroupMembership, 
            T.Archive AS tblSubscription_Archive, 
            T.LedgerCodeID AS tblSubscription_LedgerCodeID, 
            T.Department AS tblSubscription_Department, 
            True AS _from0
        FROM Entities.tblSubscriptions AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the largest view in the class, with 39 columns for tblSubscriptionApplication. It is
    ''' assembled with a StringBuilder like GetView149. Identifier-style columns (SponsorID,
    ''' FundingID and others) and value columns (Sponsor, SponsorAmt) are separate arguments, and
    ''' each must keep its position.
    ''' </summary>
    Private Function GetView155() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim stringBuilder As System.Text.StringBuilder
        ' 4840 is the initial buffer capacity, chosen near the final text length. A larger query
        ' still builds correctly, because the builder grows as needed.
        stringBuilder = New System.Text.StringBuilder(4840)
        stringBuilder.Append("
    SELECT VALUE -- Constructing tblSubscriptionApplication
        [Models.S")
        ' Each "T1.tblSubscriptionApplication_X" reference may be split across two appends, as in
        ' "...Appli" + "cationID". The chunks only form valid identifiers when concatenated
        ' exactly in this order.
        stringBuilder.Append("tore.tblSubscriptionApplication](T1.tblSubscriptionApplication_SubscriptionAppli")
        stringBuilder.Append("cationID, T1.tblSubscriptionApplication_SubscriptionID, T1.tblSubscriptionApplic")
        stringBuilder.Append("ation_SubscriptionMemberID, T1.tblSubscriptionApplication_BillingPeriodID, T1.tb")
        stringBuilder.Append("lSubscriptionApplication_PupilID, T1.tblSubscriptionApplication_DebtorID, T1.tbl")
        stringBuilder.Append("SubscriptionApplication_ActivityRateID, T1.tblSubscriptionApplication_RemissionI")
        stringBuilder.Append("D, T1.tblSubscriptionApplication_SponsorID, T1.tblSubscriptionApplication_Sponso")
        stringBuilder.Append("rInvoiceTransID, T1.tblSubscriptionApplication_PayerRemissionID, T1.tblSubscript")
        stringBuilder.Append("ionApplication_InvoiceTransID, T1.tblSubscriptionApplication_FundingID, T1.tblSu")
        stringBuilder.Append("bscriptionApplication_PayerRemissionAmt, T1.tblSubscriptionApplication_Remission")
        stringBuilder.Append("Amt, T1.tblSubscriptionApplication_SiblingDiscountAmt, T1.tblSubscriptionApplica")
        stringBuilder.Append("tion_MultiMemberDiscount, T1.tblSubscriptionApplication_StartDate, T1.tblSubscri")
        stringBuilder.Append("ptionApplication_Notes, T1.tblSubscriptionApplication_Charge, T1.tblSubscription")
        stringBuilder.Append("Application_EnrolmentFee, T1.tblSubscriptionApplication_GoodsValue, T1.tblSubscr")
        stringBuilder.Append("iptionApplication_VATValue, T1.tblSubscriptionApplication_Status, T1.tblSubscrip")
        stringBuilder.Append("tionApplication_CalculationDsc, T1.tblSubscriptionApplication_BillingNarrative, ")
        stringBuilder.Append("T1.tblSubscriptionApplication_BillingFromDate, T1.tblSubscriptionApplication_Spo")
        stringBuilder.Append("nsor, T1.tblSubscriptionApplication_SponsorAmt, T1.tblSubscriptionApplication_Pa")
        stringBuilder.Append("idWithApplication, T1.tblSubscriptionApplication_PaymentType, T1.tblSubscription")
        stringBuilder.Append("Application_PaymentNotes, T1.tblSubscriptionApplication_ChequeNo, T1.tblSubscrip")
        stringBuilder.Append("tionApplication_InvoiceSetID, T1.tblSubscriptionApplication_VATCode, T1.tblSubsc")
        stringBuilder.Append("riptionApplication_TransNo, T1.tblSubscriptionApplication_LedgerCodeID, T1.tblSu")
        stringBuilder.Append("bscriptionApplication_Department, T1.tblSubscriptionApplication_SubscriptionName")
        ' The lone ")" closes the 39-argument list, ending with SubscriptionName, before the inner
        ' SELECT begins. A missing or extra argument here would make the constructor call's arity
        ' differ from the store type.
        stringBuilder.Append(")
    FROM (
        SELECT 
            T.SubscriptionApplicationID AS tblSu")
        stringBuilder.Append("bscriptionApplication_SubscriptionApplicationID, 
            T.SubscriptionID ")
        stringBuilder.Append("AS tblSubscriptionApplication_SubscriptionID, 
            T.SubscriptionMember")
        stringBuilder.Append("ID AS tblSubscriptionApplication_SubscriptionMemberID, 
            T.BillingPe")
        stringBuilder.Append("riodID AS tblSubscriptionApplication_BillingPeriodID, 
            T.PupilID AS")
        stringBuilder.Append(" tblSubscriptionApplication_PupilID, 
            T.DebtorID AS tblSubscription")
        stringBuilder.Append("Application_DebtorID, 
            T.ActivityRateID AS tblSubscriptionApplicati")
        stringBuilder.Append("on_ActivityRateID, 
            T.RemissionID AS tblSubscriptionApplication_Rem")
        stringBuilder.Append("issionID, 
            T.SponsorID AS tblSubscriptionApplication_SponsorID, 
 ")
        stringBuilder.Append("           T.SponsorInvoiceTransID AS tblSubscriptionApplication_SponsorInvoiceT")
        stringBuilder.Append("ransID, 
            T.PayerRemissionID AS tblSubscriptionApplication_PayerRemi")
        stringBuilder.Append("ssionID, 
            T.InvoiceTransID AS tblSubscriptionApplication_InvoiceTra")
        stringBuilder.Append("nsID, 
            T.FundingID AS tblSubscriptionApplication_FundingID, 
     ")
        stringBuilder.Append("       T.PayerRemissionAmt AS tblSubscriptionApplication_PayerRemissionAmt, 
  ")
        stringBuilder.Append("          T.RemissionAmt AS tblSubscriptionApplication_RemissionAmt, 
         ")
        stringBuilder.Append("   T.SiblingDiscountAmt AS tblSubscriptionApplication_SiblingDiscountAmt, 
    ")
        stringBuilder.Append("        T.MultiMemberDiscount AS tblSubscriptionApplication_MultiMemberDiscount,")
        stringBuilder.Append(" 
            T.StartDate AS tblSubscriptionApplication_StartDate, 
          ")
        stringBuilder.Append("  T.Notes AS tblSubscriptionApplication_Notes, 
            T.Charge AS tblSubs")
        stringBuilder.Append("criptionApplication_Charge, 
            T.EnrolmentFee AS tblSubscriptionAppli")
        stringBuilder.Append("cation_EnrolmentFee, 
            T.GoodsValue AS tblSubscriptionApplication_Go")
        stringBuilder.Append("odsValue, 
            T.VATValue AS tblSubscriptionApplication_VATValue, 
   ")
        stringBuilder.Append("         T.Status AS tblSubscriptionApplication_Status, 
            T.Calculat")
        stringBuilder.Append("ionDsc AS tblSubscriptionApplication_CalculationDsc, 
            T.BillingNarr")
        stringBuilder.Append("ative AS tblSubscriptionApplication_BillingNarrative, 
            T.BillingFro")
        stringBuilder.Append("mDate AS tblSubscriptionApplication_BillingFromDate, 
            T.Sponsor AS ")
        stringBuilder.Append("tblSubscriptionApplication_Sponsor, 
            T.SponsorAmt AS tblSubscriptio")
        stringBuilder.Append("nApplication_SponsorAmt, 
            T.PaidWithApplication AS tblSubscriptionA")
        stringBuilder.Append("pplication_PaidWithApplication, 
            T.PaymentType AS tblSubscriptionAp")
        stringBuilder.Append("plication_PaymentType, 
            T.PaymentNotes AS tblSubscriptionApplicatio")
        stringBuilder.Append("n_PaymentNotes, 
            T.ChequeNo AS tblSubscriptionApplication_ChequeNo,")
        stringBuilder.Append(" 
            T.InvoiceSetID AS tblSubscriptionApplication_InvoiceSetID, 
    ")
        stringBuilder.Append("        T.VATCode AS tblSubscriptionApplication_VATCode, 
            T.TransNo")
        stringBuilder.Append(" AS tblSubscriptionApplication_TransNo, 
            T.LedgerCodeID AS tblSubsc")
        stringBuilder.Append("riptionApplication_LedgerCodeID, 
            T.Department AS tblSubscriptionAp")
        stringBuilder.Append("plication_Department, 
            T.SubscriptionName AS tblSubscriptionApplica")
        ' The last alias is tblSubscriptionApplication_SubscriptionName, followed by the constant
        ' _from0. The source name is split as "Entities.tblSu" + "bscriptionApplications".
        stringBuilder.Append("tion_SubscriptionName, 
            True AS _from0
        FROM Entities.tblSu")
        stringBuilder.Append("bscriptionApplications AS T
    ) AS T1")
        ' The key uses the singular tblSubscriptionApplication, while the FROM clause reads the
        ' plural tblSubscriptionApplications.
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubscriptionApplication", stringBuilder.ToString)
        Return result
    End Function

    ''' <summary>
    ''' Maps subscription members with eight columns, SubscriptionMemberId through
    ''' PaidByDirectDebit. It passes the aliases positionally, just as the other single-literal
    ''' views do.
    ''' </summary>
    Private Function GetView156() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubscriptionMember", "
    SELECT VALUE -- Constructing tblSubscriptionMember
        [Models.Store.tblSubscriptionMember](T1.tblSubscriptionMember_SubscriptionMemberId, T1.tblSubscriptionMember_SubscriptionId, T1.tblSubscriptionMember_PupilID, T1.tblSubscriptionMember_StartDate, T1.tblSubscriptionMember_FinishDate, T1.tblSubscriptionMember_Notes, T1.tblSubscriptionMember_LeaveReason, T1.tblSubscriptionMember_PaidByDirectDebit)
    FROM (
        SELECT 
            T.SubscriptionMemberId AS tblSubscriptionMember_SubscriptionMemberId, 
            T.SubscriptionId AS tblSubscriptionMember_SubscriptionId, 
            T.PupilID AS tblSubscriptionMember_PupilID, 
            T.StartDate AS tblSubscriptionMember_StartDate, 
            T.FinishDate AS tblSubscriptionMember_FinishDate, 
            T.Notes AS tblSubscriptionMember_Notes, 
            T.LeaveReason AS tblSubscriptionMember_LeaveReason, 
            T.PaidByDirectDebit AS tblSubscriptionMember_PaidByDirectDebit, 
            True AS _from0
        FROM Entities.tblSubscriptionMembers AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the 24-column tblSubscriptionMemberBillingPeriod view with a StringBuilder. Some
    ''' columns share names with GetView155 (Charge, RemissionAmt, SponsorAmt and others) but are
    ''' aliased with this table's prefix, so the two views stay independent.
    ''' </summary>
    Private Function GetView157() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim stringBuilder As System.Text.StringBuilder
        ' 3541 sets only the starting capacity of the builder. It is not a limit on the length of
        ' the generated query.
        stringBuilder = New System.Text.StringBuilder(3541)
        stringBuilder.Append("
    SELECT VALUE -- Constructing tblSubscriptionMemberBillingPeriod
        [")
        stringBuilder.Append("Models.Store.tblSubscriptionMemberBillingPeriod](T1.tblSubscriptionMemberBilling")
        stringBuilder.Append("Period_SubscriptionMemberBillingPeriod, T1.tblSubscriptionMemberBillingPeriod_Su")
        stringBuilder.Append("bscriptionMemberID, T1.tblSubscriptionMemberBillingPeriod_BillingPeriod, T1.tblS")
        stringBuilder.Append("ubscriptionMemberBillingPeriod_ActivityRate, T1.tblSubscriptionMemberBillingPeri")
        stringBuilder.Append("od_PayerRemission, T1.tblSubscriptionMemberBillingPeriod_Remission, T1.tblSubscr")
        stringBuilder.Append("iptionMemberBillingPeriod_Charge, T1.tblSubscriptionMemberBillingPeriod_PayerRem")
        stringBuilder.Append("issionAmt, T1.tblSubscriptionMemberBillingPeriod_RemissionAmt, T1.tblSubscriptio")
        stringBuilder.Append("nMemberBillingPeriod_SiblingDiscountAmt, T1.tblSubscriptionMemberBillingPeriod_M")
        stringBuilder.Append("ultiMemberDiscount, T1.tblSubscriptionMemberBillingPeriod_EnrolmentFee, T1.tblSu")
        stringBuilder.Append("bscriptionMemberBillingPeriod_GoodsValue, T1.tblSubscriptionMemberBillingPeriod_")
        stringBuilder.Append("VATValue, T1.tblSubscriptionMemberBillingPeriod_Status, T1.tblSubscriptionMember")
        stringBuilder.Append("BillingPeriod_CalculationDsc, T1.tblSubscriptionMemberBillingPeriod_BillingNarra")
        stringBuilder.Append("tive, T1.tblSubscriptionMemberBillingPeriod_Debtor, T1.tblSubscriptionMemberBill")
        stringBuilder.Append("ingPeriod_InvoiceTransID, T1.tblSubscriptionMemberBillingPeriod_Funding, T1.tblS")
        stringBuilder.Append("ubscriptionMemberBillingPeriod_BillingFromDate, T1.tblSubscriptionMemberBillingP")
        stringBuilder.Append("eriod_Sponsor, T1.tblSubscriptionMemberBillingPeriod_SponsorAmt, T1.tblSubscript")
        ' This chunk ends the 24-argument list with SponsorInvoiceTransID and opens the inner
        ' SELECT. The first inner column follows in the next append.
        stringBuilder.Append("ionMemberBillingPeriod_SponsorInvoiceTransID)
    FROM (
        SELECT 
    ")
        ' The first alias is cut at "tblSubscriptionMemberBillingPeriod_" and finished by the next
        ' chunk with "SubscriptionMemberBillingPeriod". The two appends must stay adjacent.
        stringBuilder.Append("        T.SubscriptionMemberBillingPeriod AS tblSubscriptionMemberBillingPeriod_")
        stringBuilder.Append("SubscriptionMemberBillingPeriod, 
            T.SubscriptionMemberID AS tblSubs")
        stringBuilder.Append("criptionMemberBillingPeriod_SubscriptionMemberID, 
            T.BillingPeriod ")
        stringBuilder.Append("AS tblSubscriptionMemberBillingPeriod_BillingPeriod, 
            T.ActivityRat")
        stringBuilder.Append("e AS tblSubscriptionMemberBillingPeriod_ActivityRate, 
            T.PayerRemis")
        stringBuilder.Append("sion AS tblSubscriptionMemberBillingPeriod_PayerRemission, 
            T.Remis")
        stringBuilder.Append("sion AS tblSubscriptionMemberBillingPeriod_Remission, 
            T.Charge AS ")
        stringBuilder.Append("tblSubscriptionMemberBillingPeriod_Charge, 
            T.PayerRemissionAmt AS ")
        stringBuilder.Append("tblSubscriptionMemberBillingPeriod_PayerRemissionAmt, 
            T.RemissionA")
        stringBuilder.Append("mt AS tblSubscriptionMemberBillingPeriod_RemissionAmt, 
            T.SiblingDi")
        stringBuilder.Append("scountAmt AS tblSubscriptionMemberBillingPeriod_SiblingDiscountAmt, 
          ")
        stringBuilder.Append("  T.MultiMemberDiscount AS tblSubscriptionMemberBillingPeriod_MultiMemberDiscoun")
        stringBuilder.Append("t, 
            T.EnrolmentFee AS tblSubscriptionMemberBillingPeriod_EnrolmentF")
        stringBuilder.Append("ee, 
            T.GoodsValue AS tblSubscriptionMemberBillingPeriod_GoodsValue,")
        stringBuilder.Append(" 
            T.VATValue AS tblSubscriptionMemberBillingPeriod_VATValue, 
    ")
        stringBuilder.Append("        T.Status AS tblSubscriptionMemberBillingPeriod_Status, 
            T.C")
        stringBuilder.Append("alculationDsc AS tblSubscriptionMemberBillingPeriod_CalculationDsc, 
          ")
        stringBuilder.Append("  T.BillingNarrative AS tblSubscriptionMemberBillingPeriod_BillingNarrative, 
 ")
        stringBuilder.Append("           T.Debtor AS tblSubscriptionMemberBillingPeriod_Debtor, 
            ")
        stringBuilder.Append("T.InvoiceTransID AS tblSubscriptionMemberBillingPeriod_InvoiceTransID, 
       ")
        stringBuilder.Append("     T.Funding AS tblSubscriptionMemberBillingPeriod_Funding, 
            T.Bi")
        stringBuilder.Append("llingFromDate AS tblSubscriptionMemberBillingPeriod_BillingFromDate, 
         ")
        stringBuilder.Append("   T.Sponsor AS tblSubscriptionMemberBillingPeriod_Sponsor, 
            T.Spon")
        stringBuilder.Append("sorAmt AS tblSubscriptionMemberBillingPeriod_SponsorAmt, 
            T.Sponsor")
        stringBuilder.Append("InvoiceTransID AS tblSubscriptionMemberBillingPeriod_SponsorInvoiceTransID, 
  ")
        ' The source set name is split too: "Entities.tblSubscriptionMemberBillingPeri" followed
        ' by "ods AS T" joins to Entities.tblSubscriptionMemberBillingPeriods.
        stringBuilder.Append("          True AS _from0
        FROM Entities.tblSubscriptionMemberBillingPeri")
        stringBuilder.Append("ods AS T
    ) AS T1")
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubscriptionMemberBillingPeriod", stringBuilder.ToString)
        Return result
    End Function

    ''' <summary>
    ''' Maps subsidies with seven columns. The source is Entities.tblSubsidies, plural with "-ies",
    ''' against the singular key tblSubsidy.
    ''' </summary>
    Private Function GetView158() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSubsidy", "
    SELECT VALUE -- Constructing tblSubsidy
        [Models.Store.tblSubsidy](T1.tblSubsidy_Subsidy, T1.tblSubsidy_SubsidyDsc, T1.tblSubsidy_SubsidyType, T1.tblSubsidy_SubsidyValue, T1.tblSubsidy_SubsidyApplied, T1.tblSubsidy_NoOfTerms, T1.tblSubsidy_Archive)
    FROM (
        SELECT 
            T.Subsidy AS tblSubsidy_Subsidy, 
            T.SubsidyDsc AS tblSubsidy_SubsidyDsc, 
            T.SubsidyType AS tblSubsidy_SubsidyType, 
            T.SubsidyValue AS tblSubsidy_SubsidyValue, 
            T.SubsidyApplied AS tblSubsidy_SubsidyApplied, 
            T.NoOfTerms AS tblSubsidy_NoOfTerms, 
            T.Archive AS tblSubsidy_Archive, 
            True AS _from0
        FROM Entities.tblSubsidies AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps summonses with eight columns. Unlike the other views, the source set
    ''' Entities.tblSummons has the same name as the store set in the key, so the FROM name cannot
    ''' be derived by appending an "s".
    ''' </summary>
    Private Function GetView159() As System.Collections.Generic.KeyValuePair(Of String,String)
        Dim result As System.Collections.Generic.KeyValuePair(Of String,String)
        result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblSummons", "
    SELECT VALUE -- Constructing tblSummons
        [Models.Store.tblSummons](T1.tblSummons_SummonsID, T1.tblSummons_Debtor, T1.tblSummons_CreateDate, T1.tblSummons_Reference, T1.tblSummons_JudgementDate, T1.tblSummons_JudgementCost, T1.tblSummons_Notes, T1.tblSummons_SatisfiedDate)
    FROM (
        SELECT 
            T.SummonsID AS tblSummons_SummonsID, 
            T.Debtor AS tblSummons_Debtor, 
            T.CreateDate AS tblSummons_CreateDate, 
            T.Reference AS tblSummons_Reference, 
            T.JudgementDate AS tblSummons_JudgementDate, 
            T.JudgementCost AS tblSummons_JudgementCost, 
            T.Notes AS tblSummons_Notes, 
            T.SatisfiedDate AS tblSummons_SatisfiedDate, 
            True AS _from0
        FROM Entities.tblSummons AS T
    ) AS T1")
        Return result
    End Function

End Class
End Namespace
