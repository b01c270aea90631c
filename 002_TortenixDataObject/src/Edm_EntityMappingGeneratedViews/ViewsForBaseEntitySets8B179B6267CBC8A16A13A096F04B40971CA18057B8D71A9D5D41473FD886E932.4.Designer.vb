Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits Global.System.Data.Mapping.EntityViewContainer
        
        Private Function GetView414() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEventDelegateAddOns", "
    SELECT VALUE -- Constructing tblEventDelegateAddOns
        [Models.tblEventDelegateAddOn](T1.tblEventDelegateAddOn_EventDelegateAddOnID, T1.tblEventDelegateAddOn_EventDelegate, T1.tblEventDelegateAddOn_EventAddOnID, T1.tblEventDelegateAddOn_Price, T1.tblEventDelegateAddOn_Status)
    FROM (
        SELECT 
            T.EventDelegateAddOnID AS tblEventDelegateAddOn_EventDelegateAddOnID, 
            T.EventDelegate AS tblEventDelegateAddOn_EventDelegate, 
            T.EventAddOnID AS tblEventDelegateAddOn_EventAddOnID, 
            T.Price AS tblEventDelegateAddOn_Price, 
            T.Status AS tblEventDelegateAddOn_Status, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventDelegateAddOn AS T
    ) AS T1")
        End Function
        
        Private Function GetView415() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblOnlineApplicationAddOns", "
    SELECT VALUE -- Constructing tblOnlineApplicationAddOns
        [Models.tblOnlineApplicationAddOn](T1.tblOnlineApplicationAddOn_OnlineApplicationAddOnID, T1.tblOnlineApplicationAddOn_OnlineApplicationLineID, T1.tblOnlineApplicationAddOn_EventAddOnID)
    FROM (
        SELECT 
            T.OnlineApplicationAddOnID AS tblOnlineApplicationAddOn_OnlineApplicationAddOnID, 
            T.OnlineApplicationLineID AS tblOnlineApplicationAddOn_OnlineApplicationLineID, 
            T.EventAddOnID AS tblOnlineApplicationAddOn_EventAddOnID, 
            True AS _from0
        FROM ModelsStoreContainer.tblOnlineApplicationAddOn AS T
    ) AS T1")
        End Function
        
        Private Function GetView416() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblInvoiceSets", "
    SELECT VALUE -- Constructing tblInvoiceSets
        [Models.tblInvoiceSet](T1.tblInvoiceSet_InvoiceSetId, T1.tblInvoiceSet_InvoiceSetShortDsc, T1.tblInvoiceSet_InvoiceSetDsc, T1.tblInvoiceSet_Archive, T1.tblInvoiceSet_CreatedDate, T1.tblInvoiceSet_Position)
    FROM (
        SELECT 
            T.InvoiceSetId AS tblInvoiceSet_InvoiceSetId, 
            T.InvoiceSetShortDsc AS tblInvoiceSet_InvoiceSetShortDsc, 
            T.InvoiceSetDsc AS tblInvoiceSet_InvoiceSetDsc, 
            T.Archive AS tblInvoiceSet_Archive, 
            T.CreatedDate AS tblInvoiceSet_CreatedDate, 
            T.Position AS tblInvoiceSet_Position, 
            True AS _from0
        FROM ModelsStoreContainer.tblInvoiceSet AS T
    ) AS T1")
        End Function
        
        Private Function GetView417() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(2260)
            builder.Append("
    SELECT VALUE -- Constructing tblEvents
        [Models.tblEvent](T1.tblEvent_EventID, T1.tblEvent_EventTitle, T1.tblEvent_EventShortDsc, T1.tblEvent_EventFullDsc, T1.tblEvent_EventAudience, T1.tblEvent_EventAims, T1.tblEvent_EventSection, T1.tblEvent_EventLevel, T1.tblEvent_EventType, T1.tblEvent_EventCode, T1.tblEvent_EventMinimumRequirements, T1.tblEvent_EventStatus, T1.tblEvent_EventDelegateInstructions, T1.tblEvent_Archive, T1.tblEvent_EventImage, T1.tblEvent_EventPeriod, T1.tblEvent_AllowOnlineEnrolment, T1.tblEvent_LedgerCode, T1.tblEvent_ShowOnline, T1.tblEvent_Partner1Text, T1.tblEvent_Partner1Image, T1.tblEvent_Partner2Text, T1.tblEvent_Partner2Image, T1.tblEvent_GroupBookings, T1.tblEvent_AdultAndChildBooking)
    FROM (
        SELECT 
            T.EventID AS tblEvent_EventID, 
            T.EventTitle AS tblEvent_EventTitle, 
            T.EventShortDsc AS tblEvent_EventShortDsc, 
            T.EventFullDsc AS tblEvent_EventFullDsc, 
            T.EventAudience AS tblEvent_EventAudience, 
            T.EventAims AS tblEvent_EventAims, 
            T.EventSection AS tblEvent_EventSection, 
            T.EventLevel AS tblEvent_EventLevel, 
            T.EventType AS tblEvent_EventType, 
            T.EventCode AS tblEvent_EventCode, 
            T.EventMinimumRequirements AS tblEvent_EventMinimumRequirements, 
            T.EventStatus AS tblEvent_EventStatus, 
            T.EventDelegateInstructions AS tblEvent_EventDelegateInstructions, 
            T.Archive AS tblEvent_Archive, 
            T.EventImage AS tblEvent_EventImage, 
            T.EventPeriod AS tblEvent_EventPeriod, 
            T.AllowOnlineEnrolment AS tblEvent_AllowOnlineEnrolment, 
            T.LedgerCode AS tblEvent_LedgerCode, 
            T.ShowOnline AS tblEvent_ShowOnline, 
            T.Partner1Text AS tblEvent_Partner1Text, 
            T.Partner1Image AS tblEvent_Partner1Image, 
            T.Partner2Text AS tblEvent_Partner2Text, 
            T.Partner2Image AS tblEvent_Partner2Image, 
            T.GroupBookings AS tblEvent_GroupBookings, 
            T.AdultAndChildBooking AS tblEvent_AdultAndChildBooking, 
            True AS _from0
        FROM ModelsStoreContainer.tblEvent AS T
    ) AS T1")
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEvents", builder.ToString())
        End Function
        
        Private Function GetView418() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblParameterEvents", "
    SELECT VALUE -- Constructing tblParameterEvents
        [Models.tblParameterEvent](T1.tblParameterEvent_ID, T1.tblParameterEvent_UseEventType, T1.tblParameterEvent_UseEventLevel, T1.tblParameterEvent_UseEventCategory, T1.tblParameterEvent_UseEventPeriod, T1.tblParameterEvent_UseEventInterestSource, T1.tblParameterEvent_DefaultBillingType, T1.tblParameterEvent_ShowPastEvents, T1.tblParameterEvent_AllocatePlacesToAccess)
    FROM (
        SELECT 
            T.ID AS tblParameterEvent_ID, 
            T.UseEventType AS tblParameterEvent_UseEventType, 
            T.UseEventLevel AS tblParameterEvent_UseEventLevel, 
            T.UseEventCategory AS tblParameterEvent_UseEventCategory, 
            T.UseEventPeriod AS tblParameterEvent_UseEventPeriod, 
            T.UseEventInterestSource AS tblParameterEvent_UseEventInterestSource, 
            T.DefaultBillingType AS tblParameterEvent_DefaultBillingType, 
            T.ShowPastEvents AS tblParameterEvent_ShowPastEvents, 
            T.AllocatePlacesToAccess AS tblParameterEvent_AllocatePlacesToAccess, 
            True AS _from0
        FROM ModelsStoreContainer.tblParameterEvent AS T
    ) AS T1")
        End Function
        
        Private Function GetView419() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblBanks", "
    SELECT VALUE -- Constructing tblBanks
        [Models.tblBank](T1.tblBank_Bank, T1.tblBank_BankAcc, T1.tblBank_BankSort, T1.tblBank_BankAccName, T1.tblBank_Archive)
    FROM (
        SELECT 
            T.Bank AS tblBank_Bank, 
            T.BankAcc AS tblBank_BankAcc, 
            T.BankSort AS tblBank_BankSort, 
            T.BankAccName AS tblBank_BankAccName, 
            T.Archive AS tblBank_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblBank AS T
    ) AS T1")
        End Function
        
        Private Function GetView420() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblCentres", "
    SELECT VALUE -- Constructing tblCentres
        [Models.tblCentre](T1.tblCentre_CentreID, T1.tblCentre_Funding, T1.tblCentre_Area, T1.tblCentre_Department, T1.tblCentre_BillingType, T1.tblCentre_Manager, T1.tblCentre_ProspectusID, T1.tblCentre_Archive)
    FROM (
        SELECT 
            T.CentreID AS tblCentre_CentreID, 
            T.Funding AS tblCentre_Funding, 
            T.Area AS tblCentre_Area, 
            T.Department AS tblCentre_Department, 
            T.BillingType AS tblCentre_BillingType, 
            T.Manager AS tblCentre_Manager, 
            T.ProspectusID AS tblCentre_ProspectusID, 
            T.Archive AS tblCentre_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblCentre AS T
    ) AS T1")
        End Function
        
        Private Function GetView421() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(2171)
            builder.Append("
    SELECT VALUE -- Constructing tblContactActivities
        [Models.tblContactActivity](T1.tblContactActivity_ContactActivityID, T1.tblContactActivity_UserID, T1.tblContactActivity_DateStamp, T1.tblContactActivity_ScheduledTime, T1.tblContactActivity_Completed, T1.tblContactActivity_Subject, T1.tblContactActivity_Notes, T1.tblContactActivity_ContactID, T1.tblContactActivity_Annotation, T1.tblContactActivity_ContactActivityType, T1.tblContactActivity_Attachment, T1.tblContactActivity_Recipient, T1.tblContactActivity_Email, T1.tblContactActivity_CCMail, T1.tblContactActivity_BCCMail, T1.tblContactActivity_SMSNo, T1.tblContactActivity_DeliveryStatus, T1.tblContactActivity_ErrorMessage, T1.tblContactActivity_SMSMessageID, T1.tblContactActivity_HTML, T1.tblContactActivity_Updated)
    FROM (
        SELECT 
            T.ContactActivityID AS tblContactActivity_ContactActivityID, 
            T.UserID AS tblContactActivity_UserID, 
            T.DateStamp AS tblContactActivity_DateStamp, 
            T.ScheduledTime AS tblContactActivity_ScheduledTime, 
            T.Completed AS tblContactActivity_Completed, 
            T.Subject AS tblContactActivity_Subject, 
            T.Notes AS tblContactActivity_Notes, 
            T.ContactID AS tblContactActivity_ContactID, 
            T.Annotation AS tblContactActivity_Annotation, 
            T.ContactActivityType AS tblContactActivity_ContactActivityType, 
            T.Attachment AS tblContactActivity_Attachment, 
            T.Recipient AS tblContactActivity_Recipient, 
            T.Email AS tblContactActivity_Email, 
            T.CCMail AS tblContactActivity_CCMail, 
            T.BCCMail AS tblContactActivity_BCCMail, 
            T.SMSNo AS tblContactActivity_SMSNo, 
            T.DeliveryStatus AS tblContactActivity_DeliveryStatus, 
            T.ErrorMessage AS tblContactActivity_ErrorMessage, 
            T.SMSMessageID AS tblContactActivity_SMSMessageID, 
            T.HTML AS tblContactActivity_HTML, 
            T.Updated AS tblContactActivity_Updated, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactActivity AS T
    ) AS T1")
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblContactActivities", builder.ToString())
        End Function
        
        Private Function GetView422() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblContactActivityAttachments", "
    SELECT VALUE -- Constructing tblContactActivityAttachments
        [Models.tblContactActivityAttachment](T1.tblContactActivityAttachment_ContactActivityAttachmentID, T1.tblContactActivityAttachment_ContactActivityID, T1.tblContactActivityAttachment_Attachment, T1.tblContactActivityAttachment_AttachmentName, T1.tblContactActivityAttachment_AttachmentType, T1.tblContactActivityAttachment_isZipped, T1.tblContactActivityAttachment_ZippedImage, T1.tblContactActivityAttachment_SharedAttachmentID, T1.tblContactActivityAttachment_AttachmentImageID)
    FROM (
        SELECT 
            T.ContactActivityAttachmentID AS tblContactActivityAttachment_ContactActivityAttachmentID, 
            T.ContactActivityID AS tblContactActivityAttachment_ContactActivityID, 
            T.Attachment AS tblContactActivityAttachment_Attachment, 
            T.AttachmentName AS tblContactActivityAttachment_AttachmentName, 
            T.AttachmentType AS tblContactActivityAttachment_AttachmentType, 
            T.isZipped AS tblContactActivityAttachment_isZipped, 
            T.ZippedImage AS tblContactActivityAttachment_ZippedImage, 
            T.SharedAttachmentID AS tblContactActivityAttachment_SharedAttachmentID, 
            T.AttachmentImageID AS tblContactActivityAttachment_AttachmentImageID, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactActivityAttachment AS T
    ) AS T1")
        End Function
        
        Private Function GetView423() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblCreditors", "
    SELECT VALUE -- Constructing tblCreditors
        [Models.tblCreditor](T1.tblCreditor_Creditor, T1.tblCreditor_BankSort, T1.tblCreditor_BankAcc, T1.tblCreditor_BankName, T1.tblCreditor_PayName, T1.tblCreditor_CreditLimit, T1.tblCreditor_AccountNo, T1.tblCreditor_Archive)
    FROM (
        SELECT 
            T.Creditor AS tblCreditor_Creditor, 
            T.BankSort AS tblCreditor_BankSort, 
            T.BankAcc AS tblCreditor_BankAcc, 
            T.BankName AS tblCreditor_BankName, 
            T.PayName AS tblCreditor_PayName, 
            T.CreditLimit AS tblCreditor_CreditLimit, 
            T.AccountNo AS tblCreditor_AccountNo, 
            T.Archive AS tblCreditor_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblCreditor AS T
    ) AS T1")
        End Function
        
        Private Function GetView424() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEmployees", "
    SELECT VALUE -- Constructing tblEmployees
        [Models.tblEmployee](T1.tblEmployee_Employee, T1.tblEmployee_BankSort, T1.tblEmployee_BankAcc, T1.tblEmployee_BankName, T1.tblEmployee_Gender, T1.tblEmployee_Archive)
    FROM (
        SELECT 
            T.Employee AS tblEmployee_Employee, 
            T.BankSort AS tblEmployee_BankSort, 
            T.BankAcc AS tblEmployee_BankAcc, 
            T.BankName AS tblEmployee_BankName, 
            T.Gender AS tblEmployee_Gender, 
            T.Archive AS tblEmployee_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblEmployee AS T
    ) AS T1")
        End Function
        
        Private Function GetView425() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGroups", "
    SELECT VALUE -- Constructing tblGroups
        [Models.tblGroup](T1.tblGroup_GroupId, T1.tblGroup_Genre, T1.tblGroup_Chargeable, T1.tblGroup_Notes, T1.tblGroup_BillingType, T1.tblGroup_VATCode, T1.tblGroup_GAEnabled, T1.tblGroup_LedgerCodeID, T1.tblGroup_TeacherID, T1.tblGroup_Department, T1.tblGroup_Area, T1.tblGroup_Funding, T1.tblGroup_DefaultActivityRate, T1.tblGroup_AvailableOnline, T1.tblGroup_Archive)
    FROM (
        SELECT 
            T.GroupId AS tblGroup_GroupId, 
            T.Genre AS tblGroup_Genre, 
            T.Chargeable AS tblGroup_Chargeable, 
            T.Notes AS tblGroup_Notes, 
            T.BillingType AS tblGroup_BillingType, 
            T.VATCode AS tblGroup_VATCode, 
            T.GAEnabled AS tblGroup_GAEnabled, 
            T.LedgerCodeID AS tblGroup_LedgerCodeID, 
            T.TeacherID AS tblGroup_TeacherID, 
            T.Department AS tblGroup_Department, 
            T.Area AS tblGroup_Area, 
            T.Funding AS tblGroup_Funding, 
            T.DefaultActivityRate AS tblGroup_DefaultActivityRate, 
            T.AvailableOnline AS tblGroup_AvailableOnline, 
            T.Archive AS tblGroup_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblGroup AS T
    ) AS T1")
        End Function
        
        Private Function GetView426() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblNTCs", "
    SELECT VALUE -- Constructing tblNTCs
        [Models.tblNTC](T1.tblNTC_NTC, T1.tblNTC_Archive)
    FROM (
        SELECT 
            T.NTC AS tblNTC_NTC, 
            T.Archive AS tblNTC_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblNTC AS T
    ) AS T1")
        End Function
        
        Private Function GetView427() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblNTDs", "
    SELECT VALUE -- Constructing tblNTDs
        [Models.tblNTD](T1.tblNTD_NTD, T1.tblNTD_Archive)
    FROM (
        SELECT 
            T.NTD AS tblNTD_NTD, 
            T.Archive AS tblNTD_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblNTD AS T
    ) AS T1")
        End Function
        
        Private Function GetView428() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblRepairers", "
    SELECT VALUE -- Constructing tblRepairers
        [Models.tblRepairer](T1.tblRepairer_RepairerID, T1.tblRepairer_Archive)
    FROM (
        SELECT 
            T.RepairerID AS tblRepairer_RepairerID, 
            T.Archive AS tblRepairer_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblRepairer AS T
    ) AS T1")
        End Function
        
        Private Function GetView429() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSchools", "
    SELECT VALUE -- Constructing tblSchools
        [Models.tblSchool](T1.tblSchool_SchoolID, T1.tblSchool_DFENumber, T1.tblSchool_FinancialCode, T1.tblSchool_BillingMethod, T1.tblSchool_PupilCount, T1.tblSchool_Area, T1.tblSchool_Department, T1.tblSchool_Funding, T1.tblSchool_SchoolType, T1.tblSchool_AllocHoursPlan, T1.tblSchool_AllocatedHours, T1.tblSchool_ProvisionType, T1.tblSchool_PrimaryContactID, T1.tblSchool_SecondaryContactID, T1.tblSchool_ProspectusID, T1.tblSchool_ThirdContactID, T1.tblSchool_SLAAgreedDate, T1.tblSchool_Archive)
    FROM (
        SELECT 
            T.SchoolID AS tblSchool_SchoolID, 
            T.DFENumber AS tblSchool_DFENumber, 
            T.FinancialCode AS tblSchool_FinancialCode, 
            T.BillingMethod AS tblSchool_BillingMethod, 
            T.PupilCount AS tblSchool_PupilCount, 
            T.Area AS tblSchool_Area, 
            T.Department AS tblSchool_Department, 
            T.Funding AS tblSchool_Funding, 
            T.SchoolType AS tblSchool_SchoolType, 
            T.AllocHoursPlan AS tblSchool_AllocHoursPlan, 
            T.AllocatedHours AS tblSchool_AllocatedHours, 
            T.ProvisionType AS tblSchool_ProvisionType, 
            T.PrimaryContactID AS tblSchool_PrimaryContactID, 
            T.SecondaryContactID AS tblSchool_SecondaryContactID, 
            T.ProspectusID AS tblSchool_ProspectusID, 
            T.ThirdContactID AS tblSchool_ThirdContactID, 
            T.SLAAgreedDate AS tblSchool_SLAAgreedDate, 
            T.Archive AS tblSchool_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblSchool AS T
    ) AS T1")
        End Function
        
        Private Function GetView430() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTeacherContractYearAllowances", "
    SELECT VALUE -- Constructing tblTeacherContractYearAllowances
        [Models.tblTeacherContractYearAllowance](T1.tblTeacherContractYearAllowance_TeacherContract, T1.tblTeacherContractYearAllowance_AcademicYear, T1.tblTeacherContractYearAllowance_Allowance, T1.tblTeacherContractYearAllowance_MinutesPerYear, T1.tblTeacherContractYearAllowance_MinimumMinutes, T1.tblTeacherContractYearAllowance_TeacherContractYearAllowance)
    FROM (
        SELECT 
            T.TeacherContract AS tblTeacherContractYearAllowance_TeacherContract, 
            T.AcademicYear AS tblTeacherContractYearAllowance_AcademicYear, 
            T.Allowance AS tblTeacherContractYearAllowance_Allowance, 
            T.MinutesPerYear AS tblTeacherContractYearAllowance_MinutesPerYear, 
            T.MinimumMinutes AS tblTeacherContractYearAllowance_MinimumMinutes, 
            T.TeacherContractYearAllowance AS tblTeacherContractYearAllowance_TeacherContractYearAllowance, 
            True AS _from0
        FROM ModelsStoreContainer.tblTeacherContractYearAllowance AS T
    ) AS T1")
        End Function
        
        Private Function GetView431() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEventAddOns", "
    SELECT VALUE -- Constructing tblEventAddOns
        [Models.tblEventAddOn](T1.tblEventAddOn_EventAddOnID, T1.tblEventAddOn_EventSchedule, T1.tblEventAddOn_EventAddOnDsc, T1.tblEventAddOn_Price, T1.tblEventAddOn_Available, T1.tblEventAddOn_NoAvailable)
    FROM (
        SELECT 
            T.EventAddOnID AS tblEventAddOn_EventAddOnID, 
            T.EventSchedule AS tblEventAddOn_EventSchedule, 
            T.EventAddOnDsc AS tblEventAddOn_EventAddOnDsc, 
            T.Price AS tblEventAddOn_Price, 
            T.Available AS tblEventAddOn_Available, 
            T.NoAvailable AS tblEventAddOn_NoAvailable, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventAddOn AS T
    ) AS T1")
        End Function
    End Class
End Namespace
