Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits Global.System.Data.Mapping.EntityViewContainer
    
        Private Function GetView373() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceGroups", "
    SELECT VALUE -- Constructing tblResourceGroups
        [Models.tblResourceGroup](T1.tblResourceGroup_ResourceGroup, T1.tblResourceGroup_ResourceGroupDsc, T1.tblResourceGroup_Accessories, T1.tblResourceGroup_ResourceCategory, T1.tblResourceGroup_ActivityRate, T1.tblResourceGroup_Archive, T1.tblResourceGroup_VATCode, T1.tblResourceGroup_LedgerCodeID, T1.tblResourceGroup_Department)
    FROM (
        SELECT 
            T.ResourceGroup AS tblResourceGroup_ResourceGroup, 
            T.ResourceGroupDsc AS tblResourceGroup_ResourceGroupDsc, 
            T.Accessories AS tblResourceGroup_Accessories, 
            T.ResourceCategory AS tblResourceGroup_ResourceCategory, 
            T.ActivityRate AS tblResourceGroup_ActivityRate, 
            T.Archive AS tblResourceGroup_Archive, 
            T.VATCode AS tblResourceGroup_VATCode, 
            T.LedgerCodeID AS tblResourceGroup_LedgerCodeID, 
            T.Department AS tblResourceGroup_Department, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceGroup AS T
    ) AS T1")
        End Function
    
        Private Function GetView374() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceHireLoans", "
    SELECT VALUE -- Constructing tblResourceHireLoans
        [Models.tblResourceHireLoan](T1.tblResourceHireLoan_HireID, T1.tblResourceHireLoan_DateOfAgreement, T1.tblResourceHireLoan_DatePrintHireAgreement, T1.tblResourceHireLoan_DateSignedHireAgreement, T1.tblResourceHireLoan_DateHireAgreementEnds, T1.tblResourceHireLoan_HireType, T1.tblResourceHireLoan_HireNotes, T1.tblResourceHireLoan_IsHire, T1.tblResourceHireLoan_BillingType, T1.tblResourceHireLoan_ContactID, T1.tblResourceHireLoan_PupilID, T1.tblResourceHireLoan_TeacherID, T1.tblResourceHireLoan_Debtor)
    FROM (
        SELECT 
            T.HireID AS tblResourceHireLoan_HireID, 
            T.DateOfAgreement AS tblResourceHireLoan_DateOfAgreement, 
            T.DatePrintHireAgreement AS tblResourceHireLoan_DatePrintHireAgreement, 
            T.DateSignedHireAgreement AS tblResourceHireLoan_DateSignedHireAgreement, 
            T.DateHireAgreementEnds AS tblResourceHireLoan_DateHireAgreementEnds, 
            T.HireType AS tblResourceHireLoan_HireType, 
            T.HireNotes AS tblResourceHireLoan_HireNotes, 
            T.IsHire AS tblResourceHireLoan_IsHire, 
            T.BillingType AS tblResourceHireLoan_BillingType, 
            T.ContactID AS tblResourceHireLoan_ContactID, 
            T.PupilID AS tblResourceHireLoan_PupilID, 
            T.TeacherID AS tblResourceHireLoan_TeacherID, 
            T.Debtor AS tblResourceHireLoan_Debtor, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceHireLoan AS T
    ) AS T1")
        End Function
    
        Private Function GetView375() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceHireLoanAssignments", "
    SELECT VALUE -- Constructing tblResourceHireLoanAssignments
        [Models.tblResourceHireLoanAssignment](T1.tblResourceHireLoanAssignment_ResourceHireLoanAssignment, T1.tblResourceHireLoanAssignment_ResourceID, T1.tblResourceHireLoanAssignment_ResourceHireLoanRequirement, T1.tblResourceHireLoanAssignment_ReplacementFor, T1.tblResourceHireLoanAssignment_DateProvided, T1.tblResourceHireLoanAssignment_DateReturned, T1.tblResourceHireLoanAssignment_DateReturnDue, T1.tblResourceHireLoanAssignment_Notes)
    FROM (
        SELECT 
            T.ResourceHireLoanAssignment AS tblResourceHireLoanAssignment_ResourceHireLoanAssignment, 
            T.ResourceID AS tblResourceHireLoanAssignment_ResourceID, 
            T.ResourceHireLoanRequirement AS tblResourceHireLoanAssignment_ResourceHireLoanRequirement, 
            T.ReplacementFor AS tblResourceHireLoanAssignment_ReplacementFor, 
            T.DateProvided AS tblResourceHireLoanAssignment_DateProvided, 
            T.DateReturned AS tblResourceHireLoanAssignment_DateReturned, 
            T.DateReturnDue AS tblResourceHireLoanAssignment_DateReturnDue, 
            T.Notes AS tblResourceHireLoanAssignment_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceHireLoanAssignment AS T
    ) AS T1")
        End Function
    
        Private Function GetView376() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(2416)
            builder.Append("
    SELECT VALUE -- Constructing tblResourceHireLoanBillingPeriods
        [M")
            builder.Append("odels.tblResourceHireLoanBillingPeriod](T1.tblResourceHireLoanBillingPeriod_Reso")
            builder.Append("urceHireLoanBillingPeriod, T1.tblResourceHireLoanBillingPeriod_ResourceHireLoanR")
            builder.Append("equirement, T1.tblResourceHireLoanBillingPeriod_BillingPeriod, T1.tblResourceHir")
            builder.Append("eLoanBillingPeriod_Remission, T1.tblResourceHireLoanBillingPeriod_PayerRemission")
            builder.Append(", T1.tblResourceHireLoanBillingPeriod_HireCost, T1.tblResourceHireLoanBillingPer")
            builder.Append("iod_RemissionAmt, T1.tblResourceHireLoanBillingPeriod_PayerRemissionAmt, T1.tblR")
            builder.Append("esourceHireLoanBillingPeriod_SiblingDiscountAmt, T1.tblResourceHireLoanBillingPe")
            builder.Append("riod_GoodsValue, T1.tblResourceHireLoanBillingPeriod_VATValue, T1.tblResourceHir")
            builder.Append("eLoanBillingPeriod_Status, T1.tblResourceHireLoanBillingPeriod_CalculationDsc, T")
            builder.Append("1.tblResourceHireLoanBillingPeriod_BillingNarrative, T1.tblResourceHireLoanBilli")
            builder.Append("ngPeriod_InvoiceTransID, T1.tblResourceHireLoanBillingPeriod_Funding)
    FROM ")
            builder.Append("(
        SELECT 
            T.ResourceHireLoanBillingPeriod AS tblResourceHi")
            builder.Append("reLoanBillingPeriod_ResourceHireLoanBillingPeriod, 
            T.ResourceHireL")
            builder.Append("oanRequirement AS tblResourceHireLoanBillingPeriod_ResourceHireLoanRequirement, ")
            builder.Append("
            T.BillingPeriod AS tblResourceHireLoanBillingPeriod_BillingPeriod,")
            builder.Append(" 
            T.Remission AS tblResourceHireLoanBillingPeriod_Remission, 
    ")
            builder.Append("        T.PayerRemission AS tblResourceHireLoanBillingPeriod_PayerRemission, 
 ")
            builder.Append("           T.HireCost AS tblResourceHireLoanBillingPeriod_HireCost, 
          ")
            builder.Append("  T.RemissionAmt AS tblResourceHireLoanBillingPeriod_RemissionAmt, 
           ")
            builder.Append(" T.PayerRemissionAmt AS tblResourceHireLoanBillingPeriod_PayerRemissionAmt, 
  ")
            builder.Append("          T.SiblingDiscountAmt AS tblResourceHireLoanBillingPeriod_SiblingDiscou")
            builder.Append("ntAmt, 
            T.GoodsValue AS tblResourceHireLoanBillingPeriod_GoodsValue")
            builder.Append(", 
            T.VATValue AS tblResourceHireLoanBillingPeriod_VATValue, 
     ")
            builder.Append("       T.Status AS tblResourceHireLoanBillingPeriod_Status, 
            T.Calc")
            builder.Append("ulationDsc AS tblResourceHireLoanBillingPeriod_CalculationDsc, 
            T.B")
            builder.Append("illingNarrative AS tblResourceHireLoanBillingPeriod_BillingNarrative, 
        ")
            builder.Append("    T.InvoiceTransID AS tblResourceHireLoanBillingPeriod_InvoiceTransID, 
     ")
            builder.Append("       T.Funding AS tblResourceHireLoanBillingPeriod_Funding, 
            True")
            builder.Append(" AS _from0
        FROM ModelsStoreContainer.tblResourceHireLoanBillingPeriod A")
            builder.Append("S T
    ) AS T1")
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceHireLoanBillingPeriods", builder.ToString)
        End Function
    
        Private Function GetView377() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceHireLoanRequirements", "
    SELECT VALUE -- Constructing tblResourceHireLoanRequirements
        [Models.tblResourceHireLoanRequirement](T1.tblResourceHireLoanRequirement_ResourceHireLoanRequirement, T1.tblResourceHireLoanRequirement_HireID, T1.tblResourceHireLoanRequirement_ResourceType, T1.tblResourceHireLoanRequirement_ActivityRate, T1.tblResourceHireLoanRequirement_Quantity)
    FROM (
        SELECT 
            T.ResourceHireLoanRequirement AS tblResourceHireLoanRequirement_ResourceHireLoanRequirement, 
            T.HireID AS tblResourceHireLoanRequirement_HireID, 
            T.ResourceType AS tblResourceHireLoanRequirement_ResourceType, 
            T.ActivityRate AS tblResourceHireLoanRequirement_ActivityRate, 
            T.Quantity AS tblResourceHireLoanRequirement_Quantity, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceHireLoanRequirement AS T
    ) AS T1")
        End Function
    
        Private Function GetView378() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceLocations", "
    SELECT VALUE -- Constructing tblResourceLocations
        [Models.tblResourceLocation](T1.tblResourceLocation_ResourceLocation, T1.tblResourceLocation_ResourceLocationDsc, T1.tblResourceLocation_Archive)
    FROM (
        SELECT 
            T.ResourceLocation AS tblResourceLocation_ResourceLocation, 
            T.ResourceLocationDsc AS tblResourceLocation_ResourceLocationDsc, 
            T.Archive AS tblResourceLocation_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceLocation AS T
    ) AS T1")
        End Function
    
        Private Function GetView379() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblResourceTypes", "
    SELECT VALUE -- Constructing tblResourceTypes
        [Models.tblResourceType](T1.tblResourceType_ResourceType, T1.tblResourceType_ResourceTypeDsc, T1.tblResourceType_ResourceGroup, T1.tblResourceType_Archive)
    FROM (
        SELECT 
            T.ResourceType AS tblResourceType_ResourceType, 
            T.ResourceTypeDsc AS tblResourceType_ResourceTypeDsc, 
            T.ResourceGroup AS tblResourceType_ResourceGroup, 
            T.Archive AS tblResourceType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblResourceType AS T
    ) AS T1")
        End Function
    
        Private Function GetView380() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblReturnedReceipts", "
    SELECT VALUE -- Constructing tblReturnedReceipts
        [Models.tblReturnedReceipt](T1.tblReturnedReceipt_TransID, T1.tblReturnedReceipt_TransDate, T1.tblReturnedReceipt_TransValue, T1.tblReturnedReceipt_Narrative, T1.tblReturnedReceipt_Bank, T1.tblReturnedReceipt_Debtor)
    FROM (
        SELECT 
            T.TransID AS tblReturnedReceipt_TransID, 
            T.TransDate AS tblReturnedReceipt_TransDate, 
            T.TransValue AS tblReturnedReceipt_TransValue, 
            T.Narrative AS tblReturnedReceipt_Narrative, 
            T.Bank AS tblReturnedReceipt_Bank, 
            T.Debtor AS tblReturnedReceipt_Debtor, 
            True AS _from0
        FROM ModelsStoreContainer.tblReturnedReceipt AS T
    ) AS T1")
        End Function
    
        Private Function GetView381() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSchedules", "
    SELECT VALUE -- Constructing tblSchedules
        [Models.tblSchedule](T1.tblSchedule_Schedule, T1.tblSchedule_Provision, T1.tblSchedule_CreateDateTime, T1.tblSchedule_Duration, T1.tblSchedule_FirstLessonTime, T1.tblSchedule_FirstLessonDay, T1.tblSchedule_NoOfSessions)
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
        FROM ModelsStoreContainer.tblSchedule AS T
    ) AS T1")
        End Function
    
        Private Function GetView382() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(2091)
            builder.Append("
    SELECT VALUE -- Constructing tblSchoolBillings
        [Models.tblSchoolB")
            builder.Append("illing](T1.tblSchoolBilling_SchoolBilling, T1.tblSchoolBilling_BillingDate, T1.t")
            builder.Append("blSchoolBilling_RecordType, T1.tblSchoolBilling_SubRecordType, T1.tblSchoolBilli")
            builder.Append("ng_SourceType, T1.tblSchoolBilling_SourceID, T1.tblSchoolBilling_SubSourceID, T1")
            builder.Append(".tblSchoolBilling_BillingPeriod, T1.tblSchoolBilling_Duration, T1.tblSchoolBilli")
            builder.Append("ng_Sessions, T1.tblSchoolBilling_Cost, T1.tblSchoolBilling_Narrative1, T1.tblSch")
            builder.Append("oolBilling_Narrative2, T1.tblSchoolBilling_StartDate, T1.tblSchoolBilling_Invoic")
            builder.Append("eTransID, T1.tblSchoolBilling_SchoolID, T1.tblSchoolBilling_InternalBillingID, T")
            builder.Append("1.tblSchoolBilling_LedgerCode, T1.tblSchoolBilling_DiscountPercentage, T1.tblSch")
            builder.Append("oolBilling_DiscountAmount)
    FROM (
        SELECT 
            T.SchoolBil")
            builder.Append("ling AS tblSchoolBilling_SchoolBilling, 
            T.BillingDate AS tblSchool")
            builder.Append("Billing_BillingDate, 
            T.RecordType AS tblSchoolBilling_RecordType, ")
            builder.Append("
            T.SubRecordType AS tblSchoolBilling_SubRecordType, 
            T")
            builder.Append(".SourceType AS tblSchoolBilling_SourceType, 
            T.SourceID AS tblSchoo")
            builder.Append("lBilling_SourceID, 
            T.SubSourceID AS tblSchoolBilling_SubSourceID, ")
            builder.Append("
            T.BillingPeriod AS tblSchoolBilling_BillingPeriod, 
            T")
            builder.Append(".Duration AS tblSchoolBilling_Duration, 
            T.Sessions AS tblSchoolBil")
            builder.Append("ling_Sessions, 
            T.Cost AS tblSchoolBilling_Cost, 
            T.Na")
            builder.Append("rrative1 AS tblSchoolBilling_Narrative1, 
            T.Narrative2 AS tblSchool")
            builder.Append("Billing_Narrative2, 
            T.StartDate AS tblSchoolBilling_StartDate, 
 ")
            builder.Append("           T.InvoiceTransID AS tblSchoolBilling_InvoiceTransID, 
            T.")
            builder.Append("SchoolID AS tblSchoolBilling_SchoolID, 
            T.InternalBillingID AS tblS")
            builder.Append("choolBilling_InternalBillingID, 
            T.LedgerCode AS tblSchoolBilling_L")
            builder.Append("edgerCode, 
            T.DiscountPercentage AS tblSchoolBilling_DiscountPercen")
            builder.Append("tage, 
            T.DiscountAmount AS tblSchoolBilling_DiscountAmount, 
     ")
            builder.Append("       True AS _from0
        FROM ModelsStoreContainer.tblSchoolBilling AS T
")
            builder.Append("    ) AS T1")
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSchoolBillings", builder.ToString)
        End Function
    
        Private Function GetView383() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSchoolTypes", "
    SELECT VALUE -- Constructing tblSchoolTypes
        [Models.tblSchoolType](T1.tblSchoolType_SchoolType, T1.tblSchoolType_SchoolTypeDsc, T1.tblSchoolType_Archive)
    FROM (
        SELECT 
            T.SchoolType AS tblSchoolType_SchoolType, 
            T.SchoolTypeDsc AS tblSchoolType_SchoolTypeDsc, 
            T.Archive AS tblSchoolType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblSchoolType AS T
    ) AS T1")
        End Function
    
        Private Function GetView384() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSMSLogs", "
    SELECT VALUE -- Constructing tblSMSLogs
        [Models.tblSMSLog](T1.tblSMSLog_MessageID, T1.tblSMSLog_SentDateTime, T1.tblSMSLog_TelNo, T1.tblSMSLog_Message, T1.tblSMSLog_ContactID, T1.tblSMSLog_UserID, T1.tblSMSLog_ServerMessageId, T1.tblSMSLog_DeliveryStatus, T1.tblSMSLog_DeliveryNotificationDate, T1.tblSMSLog_SentStatus, T1.tblSMSLog_SendErrorMessage)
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
        FROM ModelsStoreContainer.tblSMSLog AS T
    ) AS T1")
        End Function
    
        Private Function GetView385() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSMSReplies", "
    SELECT VALUE -- Constructing tblSMSReplies
        [Models.tblSMSReply](T1.tblSMSReply_SMSReplyID, T1.tblSMSReply_MessageID, T1.tblSMSReply_Message, T1.tblSMSReply_ReplyDate)
    FROM (
        SELECT 
            T.SMSReplyID AS tblSMSReply_SMSReplyID, 
            T.MessageID AS tblSMSReply_MessageID, 
            T.Message AS tblSMSReply_Message, 
            T.ReplyDate AS tblSMSReply_ReplyDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblSMSReply AS T
    ) AS T1")
        End Function
    
        Private Function GetView386() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSponsors", "
    SELECT VALUE -- Constructing tblSponsors
        [Models.tblSponsor](T1.tblSponsor_Sponsor, T1.tblSponsor_SponsorDsc, T1.tblSponsor_SponsorType, T1.tblSponsor_Amount, T1.tblSponsor_Debtor, T1.tblSponsor_Archive)
    FROM (
        SELECT 
            T.Sponsor AS tblSponsor_Sponsor, 
            T.SponsorDsc AS tblSponsor_SponsorDsc, 
            T.SponsorType AS tblSponsor_SponsorType, 
            T.Amount AS tblSponsor_Amount, 
            T.Debtor AS tblSponsor_Debtor, 
            T.Archive AS tblSponsor_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblSponsor AS T
    ) AS T1")
        End Function
    
        Private Function GetView387() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSubscriptions", "
    SELECT VALUE -- Constructing tblSubscriptions
        [Models.tblSubscription](T1.tblSubscription_SubscriptionId, T1.tblSubscription_Name, T1.tblSubscription_BillingType, T1.tblSubscription_ActivityRate, T1.tblSubscription_CentreAttendance, T1.tblSubscription_GroupMembership, T1.tblSubscription_Archive, T1.tblSubscription_LedgerCodeID, T1.tblSubscription_Department)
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
        FROM ModelsStoreContainer.tblSubscription AS T
    ) AS T1")
        End Function
    End Class
End Namespace
