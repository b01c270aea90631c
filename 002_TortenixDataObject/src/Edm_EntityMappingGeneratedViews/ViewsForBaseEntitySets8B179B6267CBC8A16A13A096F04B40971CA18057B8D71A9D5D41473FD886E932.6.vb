' Supplies Entity Framework with the mapping views for eighteen store entity sets, GetView179
' through GetView196, each returning a pair whose key names a set in ModelsStoreContainer and
' whose value is an Entity SQL query. Every query reads one conceptual entity set under Entities,
' copies its properties column for column into aliased fields, and passes them to the matching
' Models.Store type constructor, so one entity yields exactly one store row with no filter, join
' or conversion. The methods share no state and need no call order, and each call builds a fresh
' pair. Being Private members of a partial class derived from EntityViewContainer, they are
' reachable only from inside that class.
Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932

    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Maps committee meeting attendees by passing four properties straight through: an entity
    ''' whose CommitteeMeetingAttendeeID, CommitteeMeetingID and ContactID are 5, 2 and 9 becomes
    ''' one tblCommitteeMeetingAttendee row holding 5, 2, 9 and then its Attended value, in that
    ''' order.
    ''' </summary>
    Private Function GetView179() As KeyValuePair(Of String, String)
        ' The key must spell the store entity set exactly as the storage container names it,
        ' because the view is looked up by that name. Entity SQL type constructors take their
        ' arguments by position in the store type's property order, not by alias, so reordering
        ' either list puts values into the wrong columns.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblCommitteeMeetingAttendee",
                "
    SELECT VALUE -- Constructing tblCommitteeMeetingAttendee
        [Models.Store.tblCommitteeMeetingAttendee](T1.tblCommitteeMeetingAttendee_CommitteeMeetingAttendeeID, T1.tblCommitteeMeetingAttendee_CommitteeMeetingID, T1.tblCommitteeMeetingAttendee_ContactID, T1.tblCommitteeMeetingAttendee_Attended)
    FROM (
        SELECT 
            T.CommitteeMeetingAttendeeID AS tblCommitteeMeetingAttendee_CommitteeMeetingAttendeeID, 
            T.CommitteeMeetingID AS tblCommitteeMeetingAttendee_CommitteeMeetingID, 
            T.ContactID AS tblCommitteeMeetingAttendee_ContactID, 
            T.Attended AS tblCommitteeMeetingAttendee_Attended, 
            True AS _from0
        FROM Entities.tblCommitteeMeetingAttendees AS T
    ) AS T1")
        ' The pair is built anew on every call and nothing here caches it, so repeated calls each
        ' parse nothing but do allocate a new string pair.
        Return result
    End Function

    ''' <summary>
    ''' Maps tblActivityRates onto the tblActivityRate store type with all 25 properties in one
    ''' constructor call; the rate flags, discount settings, ledger code and notes travel unchanged,
    ''' so a change to any column's type has to agree on both the conceptual and the store side.
    ''' </summary>
    Private Function GetView180() As KeyValuePair(Of String, String)
        ' The text goes through a StringBuilder with initial capacity 2922 and a single Append, so
        ' the resulting value is identical to the literal; the capacity only presizes the buffer,
        ' and text longer than it still builds correctly because the builder grows.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblActivityRate",
                    New System.Text.StringBuilder(2922) _
            .Append("
    SELECT VALUE -- Constructing tblActivityRate
        [Models.Store.tblActivityRate](T1.tblActivityRate_ActivityRate, T1.tblActivityRate_ActivityRateDsc, T1.tblActivityRate_ActivityRateType, T1.tblActivityRate_LessonType, T1.tblActivityRate_ChargeType, T1.tblActivityRate_BandType, T1.tblActivityRate_UseProgressiveBanding, T1.tblActivityRate_MultiActivityDiscountType, T1.tblActivityRate_MultiActivityDiscount, T1.tblActivityRate_PupilDuration, T1.tblActivityRate_ChargeScheduleOrActual, T1.tblActivityRate_PreviousChargeAdjustment, T1.tblActivityRate_NoPayerRemission, T1.tblActivityRate_NoEnrolmentFee, T1.tblActivityRate_Archive, T1.tblActivityRate_LedgerCodeID, T1.tblActivityRate_CreditBased, T1.tblActivityRate_ActivityRateShortDsc, T1.tblActivityRate_SuppressAllDiscount, T1.tblActivityRate_ActivityRateNotes, T1.tblActivityRate_NoSiblingDiscount, T1.tblActivityRate_NoMultiDiscount, T1.tblActivityRate_NoActivityRemission, T1.tblActivityRate_GroupFreeIfInCentreLesson, T1.tblActivityRate_GroupFreeIfInSchoolLesson)
    FROM (
        SELECT 
            T.ActivityRate AS tblActivityRate_ActivityRate, 
            T.ActivityRateDsc AS tblActivityRate_ActivityRateDsc, 
            T.ActivityRateType AS tblActivityRate_ActivityRateType, 
            T.LessonType AS tblActivityRate_LessonType, 
            T.ChargeType AS tblActivityRate_ChargeType, 
            T.BandType AS tblActivityRate_BandType, 
            T.UseProgressiveBanding AS tblActivityRate_UseProgressiveBanding, 
            T.MultiActivityDiscountType AS tblActivityRate_MultiActivityDiscountType, 
            T.MultiActivityDiscount AS tblActivityRate_MultiActivityDiscount, 
            T.PupilDuration AS tblActivityRate_PupilDuration, 
            T.ChargeScheduleOrActual AS tblActivityRate_ChargeScheduleOrActual, 
            T.PreviousChargeAdjustment AS tblActivityRate_PreviousChargeAdjustment, 
            T.NoPayerRemission AS tblActivityRate_NoPayerRemission, 
            T.NoEnrolmentFee AS tblActivityRate_NoEnrolmentFee, 
            T.Archive AS tblActivityRate_Archive, 
            T.LedgerCodeID AS tblActivityRate_LedgerCodeID, 
            T.CreditBased AS tblActivityRate_CreditBased, 
            T.ActivityRateShortDsc AS tblActivityRate_ActivityRateShortDsc, 
            T.SuppressAllDiscount AS tblActivityRate_SuppressAllDiscount, 
            T.ActivityRateNotes AS tblActivityRate_ActivityRateNotes, 
            T.NoSiblingDiscount AS tblActivityRate_NoSiblingDiscount, 
            T.NoMultiDiscount AS tblActivityRate_NoMultiDiscount, 
            T.NoActivityRemission AS tblActivityRate_NoActivityRemission, 
            T.GroupFreeIfInCentreLesson AS tblActivityRate_GroupFreeIfInCentreLesson, 
            T.GroupFreeIfInSchoolLesson AS tblActivityRate_GroupFreeIfInSchoolLesson, 
            True AS _from0
        FROM Entities.tblActivityRates AS T
    ) AS T1").ToString()
)
        ' ToString on the builder produces the final query text before the pair is returned, so
        ' the caller never sees the StringBuilder itself.
        Return result
    End Function

    ''' <summary>
    ''' Maps event delegate add-ons with five properties; the column EventDelegate keeps its name
    ''' without an ID suffix, and the alias tblEventDelegateAddOn_EventDelegate must stay in step
    ''' with the constructor argument that reads it.
    ''' </summary>
    Private Function GetView181() As KeyValuePair(Of String, String)
        ' SELECT VALUE makes the query return the constructed tblEventDelegateAddOn instances
        ' themselves rather than rows wrapping them, which is the shape a mapping view needs.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblEventDelegateAddOn",
                "
    SELECT VALUE -- Constructing tblEventDelegateAddOn
        [Models.Store.tblEventDelegateAddOn](T1.tblEventDelegateAddOn_EventDelegateAddOnID, T1.tblEventDelegateAddOn_EventDelegate, T1.tblEventDelegateAddOn_EventAddOnID, T1.tblEventDelegateAddOn_Price, T1.tblEventDelegateAddOn_Status)
    FROM (
        SELECT 
            T.EventDelegateAddOnID AS tblEventDelegateAddOn_EventDelegateAddOnID, 
            T.EventDelegate AS tblEventDelegateAddOn_EventDelegate, 
            T.EventAddOnID AS tblEventDelegateAddOn_EventAddOnID, 
            T.Price AS tblEventDelegateAddOn_Price, 
            T.Status AS tblEventDelegateAddOn_Status, 
            True AS _from0
        FROM Entities.tblEventDelegateAddOns AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps online application add-ons with three properties: an entity with
    ''' OnlineApplicationAddOnID 12, OnlineApplicationLineID 4 and EventAddOnID 7 becomes a store
    ''' row 12, 4, 7.
    ''' </summary>
    Private Function GetView182() As KeyValuePair(Of String, String)
        ' The inner SELECT names each column with the store type as prefix, and the outer
        ' constructor refers to those aliases through T1, so renaming a property means editing
        ' both the inner alias and the matching T1 reference.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblOnlineApplicationAddOn",
                "
    SELECT VALUE -- Constructing tblOnlineApplicationAddOn
        [Models.Store.tblOnlineApplicationAddOn](T1.tblOnlineApplicationAddOn_OnlineApplicationAddOnID, T1.tblOnlineApplicationAddOn_OnlineApplicationLineID, T1.tblOnlineApplicationAddOn_EventAddOnID)
    FROM (
        SELECT 
            T.OnlineApplicationAddOnID AS tblOnlineApplicationAddOn_OnlineApplicationAddOnID, 
            T.OnlineApplicationLineID AS tblOnlineApplicationAddOn_OnlineApplicationLineID, 
            T.EventAddOnID AS tblOnlineApplicationAddOn_EventAddOnID, 
            True AS _from0
        FROM Entities.tblOnlineApplicationAddOns AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps invoice sets with six properties; InvoiceSetId uses a lowercase d unlike most
    ''' identifier columns here, and Entity SQL member names must match the model's spelling, so
    ''' that casing has to be kept as it is.
    ''' </summary>
    Private Function GetView183() As KeyValuePair(Of String, String)
        ' The conceptual source is the entity set Entities.tblInvoiceSets, plural, while the
        ' target store type is singular tblInvoiceSet; the key names the store set, not the
        ' conceptual one.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblInvoiceSet",
                "
    SELECT VALUE -- Constructing tblInvoiceSet
        [Models.Store.tblInvoiceSet](T1.tblInvoiceSet_InvoiceSetId, T1.tblInvoiceSet_InvoiceSetShortDsc, T1.tblInvoiceSet_InvoiceSetDsc, T1.tblInvoiceSet_Archive, T1.tblInvoiceSet_CreatedDate, T1.tblInvoiceSet_Position)
    FROM (
        SELECT 
            T.InvoiceSetId AS tblInvoiceSet_InvoiceSetId, 
            T.InvoiceSetShortDsc AS tblInvoiceSet_InvoiceSetShortDsc, 
            T.InvoiceSetDsc AS tblInvoiceSet_InvoiceSetDsc, 
            T.Archive AS tblInvoiceSet_Archive, 
            T.CreatedDate AS tblInvoiceSet_CreatedDate, 
            T.Position AS tblInvoiceSet_Position, 
            True AS _from0
        FROM Entities.tblInvoiceSets AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps events with 25 properties, covering titles, descriptions, status, images, partner text
    ''' and booking switches; every entity in Entities.tblEvents produces one tblEvent row because
    ''' the inner query has no WHERE clause.
    ''' </summary>
    Private Function GetView184() As KeyValuePair(Of String, String)
        ' As with the activity rate view, the text passes through a StringBuilder, here presized
        ' to 2254, and the value handed back is exactly the appended literal.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblEvent",
                    New System.Text.StringBuilder(2254) _
            .Append("
    SELECT VALUE -- Constructing tblEvent
        [Models.Store.tblEvent](T1.tblEvent_EventID, T1.tblEvent_EventTitle, T1.tblEvent_EventShortDsc, T1.tblEvent_EventFullDsc, T1.tblEvent_EventAudience, T1.tblEvent_EventAims, T1.tblEvent_EventSection, T1.tblEvent_EventLevel, T1.tblEvent_EventType, T1.tblEvent_EventCode, T1.tblEvent_EventMinimumRequirements, T1.tblEvent_EventStatus, T1.tblEvent_EventDelegateInstructions, T1.tblEvent_Archive, T1.tblEvent_EventImage, T1.tblEvent_EventPeriod, T1.tblEvent_AllowOnlineEnrolment, T1.tblEvent_LedgerCode, T1.tblEvent_ShowOnline, T1.tblEvent_Partner1Text, T1.tblEvent_Partner1Image, T1.tblEvent_Partner2Text, T1.tblEvent_Partner2Image, T1.tblEvent_GroupBookings, T1.tblEvent_AdultAndChildBooking)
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
        FROM Entities.tblEvents AS T
    ) AS T1").ToString()
)
        ' Returns the pair whose value is the fully built tblEvent query string.
        Return result
    End Function

    ''' <summary>
    ''' Maps event parameters with nine properties keyed on ID; each Use setting, the default
    ''' billing type and the two display and allocation options pass through unchanged.
    ''' </summary>
    Private Function GetView185() As KeyValuePair(Of String, String)
        ' A new property on tblParameterEvent needs three edits kept in order: a column in the
        ' inner SELECT, an alias with the tblParameterEvent prefix, and a constructor argument
        ' placed at the same position as the property in the store type.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblParameterEvent",
                "
    SELECT VALUE -- Constructing tblParameterEvent
        [Models.Store.tblParameterEvent](T1.tblParameterEvent_ID, T1.tblParameterEvent_UseEventType, T1.tblParameterEvent_UseEventLevel, T1.tblParameterEvent_UseEventCategory, T1.tblParameterEvent_UseEventPeriod, T1.tblParameterEvent_UseEventInterestSource, T1.tblParameterEvent_DefaultBillingType, T1.tblParameterEvent_ShowPastEvents, T1.tblParameterEvent_AllocatePlacesToAccess)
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
        FROM Entities.tblParameterEvents AS T
    ) AS T1")
        ' Returns the tblParameterEvent view pair.
        Return result
    End Function

    ''' <summary>
    ''' Maps banks with five properties, the first being the Bank column itself, followed by
    ''' account, sort code, account name and archive flag in the store type's order.
    ''' </summary>
    Private Function GetView186() As KeyValuePair(Of String, String)
        ' The pair keys the view under ModelsStoreContainer.tblBank, and its query reads only
        ' Entities.tblBanks.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblBank",
                "
    SELECT VALUE -- Constructing tblBank
        [Models.Store.tblBank](T1.tblBank_Bank, T1.tblBank_BankAcc, T1.tblBank_BankSort, T1.tblBank_BankAccName, T1.tblBank_Archive)
    FROM (
        SELECT 
            T.Bank AS tblBank_Bank, 
            T.BankAcc AS tblBank_BankAcc, 
            T.BankSort AS tblBank_BankSort, 
            T.BankAccName AS tblBank_BankAccName, 
            T.Archive AS tblBank_Archive, 
            True AS _from0
        FROM Entities.tblBanks AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps centres with eight properties, from CentreID through funding, area, department, billing
    ''' type, manager and prospectus to the archive flag.
    ''' </summary>
    Private Function GetView187() As KeyValuePair(Of String, String)
        ' Each T.column is read from the single alias T over Entities.tblCentres, so every value
        ' in the row comes from the same entity.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblCentre",
                "
    SELECT VALUE -- Constructing tblCentre
        [Models.Store.tblCentre](T1.tblCentre_CentreID, T1.tblCentre_Funding, T1.tblCentre_Area, T1.tblCentre_Department, T1.tblCentre_BillingType, T1.tblCentre_Manager, T1.tblCentre_ProspectusID, T1.tblCentre_Archive)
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
        FROM Entities.tblCentres AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps contact activities with 21 properties covering scheduling, message text, email and SMS
    ''' recipients, delivery status and the Updated value, all copied one to one.
    ''' </summary>
    Private Function GetView188() As KeyValuePair(Of String, String)
        ' The text goes through a StringBuilder presized to 2165; one Append and ToString give
        ' back exactly the literal, and longer text would still fit because the builder grows as
        ' needed.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblContactActivity",
                    New System.Text.StringBuilder(2165) _
            .Append("
    SELECT VALUE -- Constructing tblContactActivity
        [Models.Store.tblContactActivity](T1.tblContactActivity_ContactActivityID, T1.tblContactActivity_UserID, T1.tblContactActivity_DateStamp, T1.tblContactActivity_ScheduledTime, T1.tblContactActivity_Completed, T1.tblContactActivity_Subject, T1.tblContactActivity_Notes, T1.tblContactActivity_ContactID, T1.tblContactActivity_Annotation, T1.tblContactActivity_ContactActivityType, T1.tblContactActivity_Attachment, T1.tblContactActivity_Recipient, T1.tblContactActivity_Email, T1.tblContactActivity_CCMail, T1.tblContactActivity_BCCMail, T1.tblContactActivity_SMSNo, T1.tblContactActivity_DeliveryStatus, T1.tblContactActivity_ErrorMessage, T1.tblContactActivity_SMSMessageID, T1.tblContactActivity_HTML, T1.tblContactActivity_Updated)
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
        FROM Entities.tblContactActivities AS T
    ) AS T1").ToString()
)
        ' Returns the tblContactActivity pair once ToString has produced the query text.
        Return result
    End Function

    ''' <summary>
    ''' Maps contact activity attachments with nine properties, keeping the lowercase isZipped
    ''' member name as the model spells it.
    ''' </summary>
    Private Function GetView189() As KeyValuePair(Of String, String)
        ' ContactActivityID and the two other ID columns are copied as plain values; this view
        ' states no relationship, so any link to other tables lives elsewhere in the model.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblContactActivityAttachment",
                "
    SELECT VALUE -- Constructing tblContactActivityAttachment
        [Models.Store.tblContactActivityAttachment](T1.tblContactActivityAttachment_ContactActivityAttachmentID, T1.tblContactActivityAttachment_ContactActivityID, T1.tblContactActivityAttachment_Attachment, T1.tblContactActivityAttachment_AttachmentName, T1.tblContactActivityAttachment_AttachmentType, T1.tblContactActivityAttachment_isZipped, T1.tblContactActivityAttachment_ZippedImage, T1.tblContactActivityAttachment_SharedAttachmentID, T1.tblContactActivityAttachment_AttachmentImageID)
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
        FROM Entities.tblContactActivityAttachments AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps creditors with eight properties, keyed on the Creditor column, and carries bank
    ''' details, payee name, credit limit, account number and archive flag in that order.
    ''' </summary>
    Private Function GetView190() As KeyValuePair(Of String, String)
        ' The alias tblCreditor_CreditLimit and the others are local to this query, so the same
        ' alias pattern in tblBank or tblEmployee does not clash.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblCreditor",
                "
    SELECT VALUE -- Constructing tblCreditor
        [Models.Store.tblCreditor](T1.tblCreditor_Creditor, T1.tblCreditor_BankSort, T1.tblCreditor_BankAcc, T1.tblCreditor_BankName, T1.tblCreditor_PayName, T1.tblCreditor_CreditLimit, T1.tblCreditor_AccountNo, T1.tblCreditor_Archive)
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
        FROM Entities.tblCreditors AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps employees with six properties, the Employee column first, then bank details, gender and
    ''' archive flag.
    ''' </summary>
    Private Function GetView191() As KeyValuePair(Of String, String)
        ' A store row for an employee is built only from the entity in Entities.tblEmployees; no
        ' other set contributes any of its columns.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblEmployee",
                "
    SELECT VALUE -- Constructing tblEmployee
        [Models.Store.tblEmployee](T1.tblEmployee_Employee, T1.tblEmployee_BankSort, T1.tblEmployee_BankAcc, T1.tblEmployee_BankName, T1.tblEmployee_Gender, T1.tblEmployee_Archive)
    FROM (
        SELECT 
            T.Employee AS tblEmployee_Employee, 
            T.BankSort AS tblEmployee_BankSort, 
            T.BankAcc AS tblEmployee_BankAcc, 
            T.BankName AS tblEmployee_BankName, 
            T.Gender AS tblEmployee_Gender, 
            T.Archive AS tblEmployee_Archive, 
            True AS _from0
        FROM Entities.tblEmployees AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps groups with 15 properties, including billing and VAT codes, ledger and teacher
    ''' identifiers, organisational fields and the default activity rate reference.
    ''' </summary>
    Private Function GetView192() As KeyValuePair(Of String, String)
        ' The constructor argument order runs from GroupId to Archive and must match the tblGroup
        ' store type's property order, or values will land in the wrong columns.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblGroup",
                "
    SELECT VALUE -- Constructing tblGroup
        [Models.Store.tblGroup](T1.tblGroup_GroupId, T1.tblGroup_Genre, T1.tblGroup_Chargeable, T1.tblGroup_Notes, T1.tblGroup_BillingType, T1.tblGroup_VATCode, T1.tblGroup_GAEnabled, T1.tblGroup_LedgerCodeID, T1.tblGroup_TeacherID, T1.tblGroup_Department, T1.tblGroup_Area, T1.tblGroup_Funding, T1.tblGroup_DefaultActivityRate, T1.tblGroup_AvailableOnline, T1.tblGroup_Archive)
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
        FROM Entities.tblGroups AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps tblNTCs with just two properties, NTC and Archive, so each entity gives a two-value
    ''' store row.
    ''' </summary>
    Private Function GetView193() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblNTC",
                "
    SELECT VALUE -- Constructing tblNTC
        [Models.Store.tblNTC](T1.tblNTC_NTC, T1.tblNTC_Archive)
    FROM (
        SELECT 
            T.NTC AS tblNTC_NTC, 
            T.Archive AS tblNTC_Archive, 
            True AS _from0
        FROM Entities.tblNTCs AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps tblNTDs the same way with NTD and Archive as the only columns.
    ''' </summary>
    Private Function GetView194() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblNTD",
                "
    SELECT VALUE -- Constructing tblNTD
        [Models.Store.tblNTD](T1.tblNTD_NTD, T1.tblNTD_Archive)
    FROM (
        SELECT 
            T.NTD AS tblNTD_NTD, 
            T.Archive AS tblNTD_Archive, 
            True AS _from0
        FROM Entities.tblNTDs AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps repairers with RepairerID and Archive, following the same two-column pattern as the NTC
    ''' and NTD views.
    ''' </summary>
    Private Function GetView195() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblRepairer",
                "
    SELECT VALUE -- Constructing tblRepairer
        [Models.Store.tblRepairer](T1.tblRepairer_RepairerID, T1.tblRepairer_Archive)
    FROM (
        SELECT 
            T.RepairerID AS tblRepairer_RepairerID, 
            T.Archive AS tblRepairer_Archive, 
            True AS _from0
        FROM Entities.tblRepairers AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Maps schools with 18 properties, covering codes, billing method, pupil count, organisational
    ''' fields, hour allocations, three contact identifiers, prospectus, SLA agreed date and archive
    ''' flag.
    ''' </summary>
    Private Function GetView196() As KeyValuePair(Of String, String)
        ' All 18 aliases are read back by position in the tblSchool constructor: an entity whose
        ' SchoolID is 3 and PupilCount is 210 yields a store row whose first value is 3 and whose
        ' fifth is 210.
        Dim result As New KeyValuePair(Of String, String)(
           "ModelsStoreContainer.tblSchool",
                "
    SELECT VALUE -- Constructing tblSchool
        [Models.Store.tblSchool](T1.tblSchool_SchoolID, T1.tblSchool_DFENumber, T1.tblSchool_FinancialCode, T1.tblSchool_BillingMethod, T1.tblSchool_PupilCount, T1.tblSchool_Area, T1.tblSchool_Department, T1.tblSchool_Funding, T1.tblSchool_SchoolType, T1.tblSchool_AllocHoursPlan, T1.tblSchool_AllocatedHours, T1.tblSchool_ProvisionType, T1.tblSchool_PrimaryContactID, T1.tblSchool_SecondaryContactID, T1.tblSchool_ProspectusID, T1.tblSchool_ThirdContactID, T1.tblSchool_SLAAgreedDate, T1.tblSchool_Archive)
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
        FROM Entities.tblSchools AS T
    ) AS T1")
        ' Returns the tblSchool view pair, the last view built in this part of the class.
        Return result
    End Function

End Class
End Namespace
