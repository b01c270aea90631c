' Supplies pre-built Entity SQL mapping views so that Entity Framework can use them instead of
' generating views when the model first loads. Each GetView function returns a pair. The key names
' a table in the store container ModelsStoreContainer, and the value is an Entity SQL query that
' builds that table's rows from the matching conceptual entity set under Entities. Every query
' here copies properties one to one, with no filter, join or computation, so each conceptual
' entity gives exactly one store row. The functions share no state, can be called in any order,
' and build a new pair on every call.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Describes tblCashReceived rows in terms of Entities.tblCashReceiveds. The store set name
        ''' is singular while the conceptual set is plural. The key is formed as the container name,
        ''' a dot and the set name ("ModelsStoreContainer" + "." + "tblCashReceived"), and it must
        ''' match the store set exactly, because the key is how the view is matched to its table.
        ''' </summary>
        Private Function GetView21() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' KeyValuePair is a structure, so result is returned by value and each caller gets its
            ' own copy of the key and query text.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' The typed constructor [Models.Store.tblCashReceived](...) takes its arguments by
            ' position, so the seven T1 columns must stay in the order in which the store type
            ' declares its properties. The inner SELECT only renames each property with a
            ' tblCashReceived_ prefix: T.TransID becomes T1.tblCashReceived_TransID and feeds the
            ' first argument, and Narrative feeds the seventh.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCashReceived", "
    SELECT VALUE -- Constructing tblCashReceived
        [Models.Store.tblCashReceived](T1.tblCashReceived_TransID, T1.tblCashReceived_TransDate, T1.tblCashReceived_TransValue, T1.tblCashReceived_AccountType, T1.tblCashReceived_AccountNo, T1.tblCashReceived_Cash, T1.tblCashReceived_Narrative)
    FROM (
        SELECT 
            T.TransID AS tblCashReceived_TransID, 
            T.TransDate AS tblCashReceived_TransDate, 
            T.TransValue AS tblCashReceived_TransValue, 
            T.AccountType AS tblCashReceived_AccountType, 
            T.AccountNo AS tblCashReceived_AccountNo, 
            T.Cash AS tblCashReceived_Cash, 
            T.Narrative AS tblCashReceived_Narrative, 
            True AS _from0
        FROM Entities.tblCashReceiveds AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCheque view. It copies twelve properties from Entities.tblCheques, including Bank,
        ''' ChequeNo and the VAT fields. VATValue is stored exactly as the entity holds it; this
        ''' query does not derive it from GoodsValue and VATRate.
        ''' </summary>
        Private Function GetView22() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' The argument order here differs from tblCashReceived: AccountType follows TransDate,
            ' and there is no TransValue at all. Each view follows its own store type, so an
            ' argument list cannot be copied from one view to another without checking the target
            ' type's property order.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCheque", "
    SELECT VALUE -- Constructing tblCheque
        [Models.Store.tblCheque](T1.tblCheque_TransID, T1.tblCheque_TransDate, T1.tblCheque_AccountType, T1.tblCheque_AccountNo, T1.tblCheque_VATRate, T1.tblCheque_VATValue, T1.tblCheque_GoodsValue, T1.tblCheque_Bank, T1.tblCheque_ChequeNo, T1.tblCheque_Department, T1.tblCheque_VATCode, T1.tblCheque_Narrative)
    FROM (
        SELECT 
            T.TransID AS tblCheque_TransID, 
            T.TransDate AS tblCheque_TransDate, 
            T.AccountType AS tblCheque_AccountType, 
            T.AccountNo AS tblCheque_AccountNo, 
            T.VATRate AS tblCheque_VATRate, 
            T.VATValue AS tblCheque_VATValue, 
            T.GoodsValue AS tblCheque_GoodsValue, 
            T.Bank AS tblCheque_Bank, 
            T.ChequeNo AS tblCheque_ChequeNo, 
            T.Department AS tblCheque_Department, 
            T.VATCode AS tblCheque_VATCode, 
            T.Narrative AS tblCheque_Narrative, 
            True AS _from0
        FROM Entities.tblCheques AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCLCredit view. It takes five properties from Entities.tblCLCredits: TransID,
        ''' TransDate, TransValue, Creditor and CreditorRef. It has no account, department or VAT
        ''' columns.
        ''' </summary>
        Private Function GetView23() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' The constructor refers to the inner columns by alias (T1.tblCLCredit_Creditor and so
            ' on), not by position. Reordering the inner SELECT list therefore changes nothing;
            ' only reordering the constructor arguments changes which store property receives
            ' which value.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCLCredit", "
    SELECT VALUE -- Constructing tblCLCredit
        [Models.Store.tblCLCredit](T1.tblCLCredit_TransID, T1.tblCLCredit_TransDate, T1.tblCLCredit_TransValue, T1.tblCLCredit_Creditor, T1.tblCLCredit_CreditorRef)
    FROM (
        SELECT 
            T.TransID AS tblCLCredit_TransID, 
            T.TransDate AS tblCLCredit_TransDate, 
            T.TransValue AS tblCLCredit_TransValue, 
            T.Creditor AS tblCLCredit_Creditor, 
            T.CreditorRef AS tblCLCredit_CreditorRef, 
            True AS _from0
        FROM Entities.tblCLCredits AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCLCreditLine view, built from Entities.tblCLCreditLines. TransID and TransLineNo are
        ''' both copied as plain columns. This query does not join to the tblCLCredit view, so the
        ''' line table and the header table are each built from their own entity set.
        ''' </summary>
        Private Function GetView24() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' Twelve arguments in store-type order. VATRate precedes VATValue and VATCode, and
            ' CreditLine comes last. Adding a column to the store type means inserting both an
            ' inner alias and a constructor argument at the matching position.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCLCreditLine", "
    SELECT VALUE -- Constructing tblCLCreditLine
        [Models.Store.tblCLCreditLine](T1.tblCLCreditLine_TransID, T1.tblCLCreditLine_TransLineNo, T1.tblCLCreditLine_GoodsValue, T1.tblCLCreditLine_TransDate, T1.tblCLCreditLine_AccountType, T1.tblCLCreditLine_AccountNo, T1.tblCLCreditLine_VATRate, T1.tblCLCreditLine_VATValue, T1.tblCLCreditLine_VATCode, T1.tblCLCreditLine_Department, T1.tblCLCreditLine_Narrative, T1.tblCLCreditLine_CreditLine)
    FROM (
        SELECT 
            T.TransID AS tblCLCreditLine_TransID, 
            T.TransLineNo AS tblCLCreditLine_TransLineNo, 
            T.GoodsValue AS tblCLCreditLine_GoodsValue, 
            T.TransDate AS tblCLCreditLine_TransDate, 
            T.AccountType AS tblCLCreditLine_AccountType, 
            T.AccountNo AS tblCLCreditLine_AccountNo, 
            T.VATRate AS tblCLCreditLine_VATRate, 
            T.VATValue AS tblCLCreditLine_VATValue, 
            T.VATCode AS tblCLCreditLine_VATCode, 
            T.Department AS tblCLCreditLine_Department, 
            T.Narrative AS tblCLCreditLine_Narrative, 
            T.CreditLine AS tblCLCreditLine_CreditLine, 
            True AS _from0
        FROM Entities.tblCLCreditLines AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCLInvoice view. It has the shape of tblCLCredit plus a Status column, giving six
        ''' properties copied from Entities.tblCLInvoices.
        ''' </summary>
        Private Function GetView25() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' Status sits fourth in the argument list, between TransValue and Creditor, where the
            ' store type declares it. It is not appended after CreditorRef.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCLInvoice", "
    SELECT VALUE -- Constructing tblCLInvoice
        [Models.Store.tblCLInvoice](T1.tblCLInvoice_TransID, T1.tblCLInvoice_TransDate, T1.tblCLInvoice_TransValue, T1.tblCLInvoice_Status, T1.tblCLInvoice_Creditor, T1.tblCLInvoice_CreditorRef)
    FROM (
        SELECT 
            T.TransID AS tblCLInvoice_TransID, 
            T.TransDate AS tblCLInvoice_TransDate, 
            T.TransValue AS tblCLInvoice_TransValue, 
            T.Status AS tblCLInvoice_Status, 
            T.Creditor AS tblCLInvoice_Creditor, 
            T.CreditorRef AS tblCLInvoice_CreditorRef, 
            True AS _from0
        FROM Entities.tblCLInvoices AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCLInvoiceLine view, from Entities.tblCLInvoiceLines. It parallels tblCLCreditLine but
        ''' ends with InvoiceLine instead of CreditLine. VATCode also comes before VATRate, and
        ''' Narrative before Department, so the two line views cannot be swapped or copied from each
        ''' other despite sharing most field names.
        ''' </summary>
        Private Function GetView26() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCLInvoiceLine", "
    SELECT VALUE -- Constructing tblCLInvoiceLine
        [Models.Store.tblCLInvoiceLine](T1.tblCLInvoiceLine_TransID, T1.tblCLInvoiceLine_TransLineNo, T1.tblCLInvoiceLine_GoodsValue, T1.tblCLInvoiceLine_TransDate, T1.tblCLInvoiceLine_AccountType, T1.tblCLInvoiceLine_AccountNo, T1.tblCLInvoiceLine_VATCode, T1.tblCLInvoiceLine_VATRate, T1.tblCLInvoiceLine_VATValue, T1.tblCLInvoiceLine_Narrative, T1.tblCLInvoiceLine_Department, T1.tblCLInvoiceLine_InvoiceLine)
    FROM (
        SELECT 
            T.TransID AS tblCLInvoiceLine_TransID, 
            T.TransLineNo AS tblCLInvoiceLine_TransLineNo, 
            T.GoodsValue AS tblCLInvoiceLine_GoodsValue, 
            T.TransDate AS tblCLInvoiceLine_TransDate, 
            T.AccountType AS tblCLInvoiceLine_AccountType, 
            T.AccountNo AS tblCLInvoiceLine_AccountNo, 
            T.VATCode AS tblCLInvoiceLine_VATCode, 
            T.VATRate AS tblCLInvoiceLine_VATRate, 
            T.VATValue AS tblCLInvoiceLine_VATValue, 
            T.Narrative AS tblCLInvoiceLine_Narrative, 
            T.Department AS tblCLInvoiceLine_Department, 
            T.InvoiceLine AS tblCLInvoiceLine_InvoiceLine, 
            True AS _from0
        FROM Entities.tblCLInvoiceLines AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCoachRoute view. It takes five properties from Entities.tblCoachRoutes, with
        ''' CoachRoute first and LedgerCodeID last. There is no WHERE clause, so rows with any
        ''' Archive value are covered.
        ''' </summary>
        Private Function GetView27() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCoachRoute", "
    SELECT VALUE -- Constructing tblCoachRoute
        [Models.Store.tblCoachRoute](T1.tblCoachRoute_CoachRoute, T1.tblCoachRoute_CoachRouteDsc, T1.tblCoachRoute_ActivityRate, T1.tblCoachRoute_Archive, T1.tblCoachRoute_LedgerCodeID)
    FROM (
        SELECT 
            T.CoachRoute AS tblCoachRoute_CoachRoute, 
            T.CoachRouteDsc AS tblCoachRoute_CoachRouteDsc, 
            T.ActivityRate AS tblCoachRoute_ActivityRate, 
            T.Archive AS tblCoachRoute_Archive, 
            T.LedgerCodeID AS tblCoachRoute_LedgerCodeID, 
            True AS _from0
        FROM Entities.tblCoachRoutes AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCoachRouteStop view. It takes six properties from Entities.tblCoachRouteStops.
        ''' CoachRoute is copied as a plain scalar next to StopNo, DepartTime and ReturnTime;
        ''' nothing here joins to the tblCoachRoute view.
        ''' </summary>
        Private Function GetView28() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' CoachRouteStop is the first argument and CoachRoute the second, so swapping these
            ' two similarly named aliases would silently store each value in the other column.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCoachRouteStop", "
    SELECT VALUE -- Constructing tblCoachRouteStop
        [Models.Store.tblCoachRouteStop](T1.tblCoachRouteStop_CoachRouteStop, T1.tblCoachRouteStop_CoachRoute, T1.tblCoachRouteStop_StopNo, T1.tblCoachRouteStop_CoachRouteStopDsc, T1.tblCoachRouteStop_DepartTime, T1.tblCoachRouteStop_ReturnTime)
    FROM (
        SELECT 
            T.CoachRouteStop AS tblCoachRouteStop_CoachRouteStop, 
            T.CoachRoute AS tblCoachRouteStop_CoachRoute, 
            T.StopNo AS tblCoachRouteStop_StopNo, 
            T.CoachRouteStopDsc AS tblCoachRouteStop_CoachRouteStopDsc, 
            T.DepartTime AS tblCoachRouteStop_DepartTime, 
            T.ReturnTime AS tblCoachRouteStop_ReturnTime, 
            True AS _from0
        FROM Entities.tblCoachRouteStops AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactActivitySharedAttachment view, from
        ''' Entities.tblContactActivitySharedAttachments. AttachmentZippedImage is passed through
        ''' untouched, so any compression or decompression of the attachment data happens outside
        ''' this mapping.
        ''' </summary>
        Private Function GetView29() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactActivitySharedAttachment", "
    SELECT VALUE -- Constructing tblContactActivitySharedAttachment
        [Models.Store.tblContactActivitySharedAttachment](T1.tblContactActivitySharedAttachment_SharedAttachmentID, T1.tblContactActivitySharedAttachment_AttachmentZippedImage, T1.tblContactActivitySharedAttachment_AttachmentName, T1.tblContactActivitySharedAttachment_AttachmentType)
    FROM (
        SELECT 
            T.SharedAttachmentID AS tblContactActivitySharedAttachment_SharedAttachmentID, 
            T.AttachmentZippedImage AS tblContactActivitySharedAttachment_AttachmentZippedImage, 
            T.AttachmentName AS tblContactActivitySharedAttachment_AttachmentName, 
            T.AttachmentType AS tblContactActivitySharedAttachment_AttachmentType, 
            True AS _from0
        FROM Entities.tblContactActivitySharedAttachments AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactAssociation view. It takes three properties from
        ''' Entities.tblContactAssociations: AssociationID, ParentContactID and ChildContactID. Both
        ''' contact IDs are plain scalar columns, so parent and child must stay in this order.
        ''' </summary>
        Private Function GetView30() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactAssociation", "
    SELECT VALUE -- Constructing tblContactAssociation
        [Models.Store.tblContactAssociation](T1.tblContactAssociation_AssociationID, T1.tblContactAssociation_ParentContactID, T1.tblContactAssociation_ChildContactID)
    FROM (
        SELECT 
            T.AssociationID AS tblContactAssociation_AssociationID, 
            T.ParentContactID AS tblContactAssociation_ParentContactID, 
            T.ChildContactID AS tblContactAssociation_ChildContactID, 
            True AS _from0
        FROM Entities.tblContactAssociations AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactDocument view. It takes eight properties from Entities.tblContactDocuments.
        ''' ContactDocument, DateStamp and RequiredSecurityLevel are copied as values only; the
        ''' mapping applies no check to RequiredSecurityLevel.
        ''' </summary>
        Private Function GetView31() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactDocument", "
    SELECT VALUE -- Constructing tblContactDocument
        [Models.Store.tblContactDocument](T1.tblContactDocument_ContactDocumentID, T1.tblContactDocument_ContactID, T1.tblContactDocument_DateStamp, T1.tblContactDocument_Notes, T1.tblContactDocument_ContactDocument, T1.tblContactDocument_ContactDocumentName, T1.tblContactDocument_ContactDocumentType, T1.tblContactDocument_RequiredSecurityLevel)
    FROM (
        SELECT 
            T.ContactDocumentID AS tblContactDocument_ContactDocumentID, 
            T.ContactID AS tblContactDocument_ContactID, 
            T.DateStamp AS tblContactDocument_DateStamp, 
            T.Notes AS tblContactDocument_Notes, 
            T.ContactDocument AS tblContactDocument_ContactDocument, 
            T.ContactDocumentName AS tblContactDocument_ContactDocumentName, 
            T.ContactDocumentType AS tblContactDocument_ContactDocumentType, 
            T.RequiredSecurityLevel AS tblContactDocument_RequiredSecurityLevel, 
            True AS _from0
        FROM Entities.tblContactDocuments AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactList view. It takes three properties from Entities.tblContactLists:
        ''' ContactListID, ContactListName and Archive, in that order.
        ''' </summary>
        Private Function GetView32() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactList", "
    SELECT VALUE -- Constructing tblContactList
        [Models.Store.tblContactList](T1.tblContactList_ContactListID, T1.tblContactList_ContactListName, T1.tblContactList_Archive)
    FROM (
        SELECT 
            T.ContactListID AS tblContactList_ContactListID, 
            T.ContactListName AS tblContactList_ContactListName, 
            T.Archive AS tblContactList_Archive, 
            True AS _from0
        FROM Entities.tblContactLists AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactListMember view. It takes three properties from
        ''' Entities.tblContactListMembers, carrying ContactListID and ContactID by value with no
        ''' join to the list view.
        ''' </summary>
        Private Function GetView33() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactListMember", "
    SELECT VALUE -- Constructing tblContactListMember
        [Models.Store.tblContactListMember](T1.tblContactListMember_ContactListMemberID, T1.tblContactListMember_ContactListID, T1.tblContactListMember_ContactID)
    FROM (
        SELECT 
            T.ContactListMemberID AS tblContactListMember_ContactListMemberID, 
            T.ContactListID AS tblContactListMember_ContactListID, 
            T.ContactID AS tblContactListMember_ContactID, 
            True AS _from0
        FROM Entities.tblContactListMembers AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblContactPublishProfile view. It takes five properties from
        ''' Entities.tblContactPublishProfiles. The first argument is the column named
        ''' ContactPublishProfile, which is used as it stands, followed by ContactID, DocumentKey,
        ''' PublishMethod and TextNotification.
        ''' </summary>
        Private Function GetView34() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblContactPublishProfile", "
    SELECT VALUE -- Constructing tblContactPublishProfile
        [Models.Store.tblContactPublishProfile](T1.tblContactPublishProfile_ContactPublishProfile, T1.tblContactPublishProfile_ContactID, T1.tblContactPublishProfile_DocumentKey, T1.tblContactPublishProfile_PublishMethod, T1.tblContactPublishProfile_TextNotification)
    FROM (
        SELECT 
            T.ContactPublishProfile AS tblContactPublishProfile_ContactPublishProfile, 
            T.ContactID AS tblContactPublishProfile_ContactID, 
            T.DocumentKey AS tblContactPublishProfile_DocumentKey, 
            T.PublishMethod AS tblContactPublishProfile_PublishMethod, 
            T.TextNotification AS tblContactPublishProfile_TextNotification, 
            True AS _from0
        FROM Entities.tblContactPublishProfiles AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCourse view. It takes five properties from Entities.tblCourses, with CourseId first.
        ''' Archive and AutoDiariseDefault are copied unchanged.
        ''' </summary>
        Private Function GetView35() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCourse", "
    SELECT VALUE -- Constructing tblCourse
        [Models.Store.tblCourse](T1.tblCourse_CourseId, T1.tblCourse_CourseDsc, T1.tblCourse_CourseShortDsc, T1.tblCourse_Archive, T1.tblCourse_AutoDiariseDefault)
    FROM (
        SELECT 
            T.CourseId AS tblCourse_CourseId, 
            T.CourseDsc AS tblCourse_CourseDsc, 
            T.CourseShortDsc AS tblCourse_CourseShortDsc, 
            T.Archive AS tblCourse_Archive, 
            T.AutoDiariseDefault AS tblCourse_AutoDiariseDefault, 
            True AS _from0
        FROM Entities.tblCourses AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCourseModule view. It takes six properties from Entities.tblCourseModules. Position
        ''' and DefaultActivityRate are copied unchanged, so any ordering of modules by Position is
        ''' left to whatever reads the table.
        ''' </summary>
        Private Function GetView36() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCourseModule", "
    SELECT VALUE -- Constructing tblCourseModule
        [Models.Store.tblCourseModule](T1.tblCourseModule_CourseModuleId, T1.tblCourseModule_CourseId, T1.tblCourseModule_ModuleDsc, T1.tblCourseModule_ModuleShortDsc, T1.tblCourseModule_Position, T1.tblCourseModule_DefaultActivityRate)
    FROM (
        SELECT 
            T.CourseModuleId AS tblCourseModule_CourseModuleId, 
            T.CourseId AS tblCourseModule_CourseId, 
            T.ModuleDsc AS tblCourseModule_ModuleDsc, 
            T.ModuleShortDsc AS tblCourseModule_ModuleShortDsc, 
            T.Position AS tblCourseModule_Position, 
            T.DefaultActivityRate AS tblCourseModule_DefaultActivityRate, 
            True AS _from0
        FROM Entities.tblCourseModules AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCreditReason view. It takes three properties from Entities.tblCreditReasons: the
        ''' CreditReason value, its description and Archive.
        ''' </summary>
        Private Function GetView37() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCreditReason", "
    SELECT VALUE -- Constructing tblCreditReason
        [Models.Store.tblCreditReason](T1.tblCreditReason_CreditReason, T1.tblCreditReason_CreditReasonDsc, T1.tblCreditReason_Archive)
    FROM (
        SELECT 
            T.CreditReason AS tblCreditReason_CreditReason, 
            T.CreditReasonDsc AS tblCreditReason_CreditReasonDsc, 
            T.Archive AS tblCreditReason_Archive, 
            True AS _from0
        FROM Entities.tblCreditReasons AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCreditTransfer view. It takes eleven properties from Entities.tblCreditTransfers.
        ''' Unlike tblDebitTransfer, it carries GoodsValue with VATCode, VATRate and VATValue rather
        ''' than a single TransValue.
        ''' </summary>
        Private Function GetView38() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' Bank comes third, right after TransDate. Department comes last, after Narrative,
            ' which reverses the order used in tblCheque.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCreditTransfer", "
    SELECT VALUE -- Constructing tblCreditTransfer
        [Models.Store.tblCreditTransfer](T1.tblCreditTransfer_TransID, T1.tblCreditTransfer_TransDate, T1.tblCreditTransfer_Bank, T1.tblCreditTransfer_AccountType, T1.tblCreditTransfer_AccountNo, T1.tblCreditTransfer_GoodsValue, T1.tblCreditTransfer_VATCode, T1.tblCreditTransfer_VATRate, T1.tblCreditTransfer_VATValue, T1.tblCreditTransfer_Narrative, T1.tblCreditTransfer_Department)
    FROM (
        SELECT 
            T.TransID AS tblCreditTransfer_TransID, 
            T.TransDate AS tblCreditTransfer_TransDate, 
            T.Bank AS tblCreditTransfer_Bank, 
            T.AccountType AS tblCreditTransfer_AccountType, 
            T.AccountNo AS tblCreditTransfer_AccountNo, 
            T.GoodsValue AS tblCreditTransfer_GoodsValue, 
            T.VATCode AS tblCreditTransfer_VATCode, 
            T.VATRate AS tblCreditTransfer_VATRate, 
            T.VATValue AS tblCreditTransfer_VATValue, 
            T.Narrative AS tblCreditTransfer_Narrative, 
            T.Department AS tblCreditTransfer_Department, 
            True AS _from0
        FROM Entities.tblCreditTransfers AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblCurrentUsers view. The conceptual set Entities.tblCurrentUsers has the same name as
        ''' the store set, unlike most sets here that add an "s". The FROM name therefore cannot be
        ''' derived by pluralising the key. Expires and LastSyncLease are copied as stored values.
        ''' </summary>
        Private Function GetView39() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblCurrentUsers", "
    SELECT VALUE -- Constructing tblCurrentUsers
        [Models.Store.tblCurrentUsers](T1.tblCurrentUsers_MachineID, T1.tblCurrentUsers_UserID, T1.tblCurrentUsers_Expires, T1.tblCurrentUsers_LastSyncLease, T1.tblCurrentUsers_CurrentUser)
    FROM (
        SELECT 
            T.MachineID AS tblCurrentUsers_MachineID, 
            T.UserID AS tblCurrentUsers_UserID, 
            T.Expires AS tblCurrentUsers_Expires, 
            T.LastSyncLease AS tblCurrentUsers_LastSyncLease, 
            T.CurrentUser AS tblCurrentUsers_CurrentUser, 
            True AS _from0
        FROM Entities.tblCurrentUsers AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblDebitTransfer view. It takes seven properties from Entities.tblDebitTransfers. Bank,
        ''' AccountType and AccountNo come before TransDate and TransValue, which differs from the
        ''' order in tblCashReceived.
        ''' </summary>
        Private Function GetView40() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDebitTransfer", "
    SELECT VALUE -- Constructing tblDebitTransfer
        [Models.Store.tblDebitTransfer](T1.tblDebitTransfer_TransID, T1.tblDebitTransfer_Bank, T1.tblDebitTransfer_AccountType, T1.tblDebitTransfer_AccountNo, T1.tblDebitTransfer_TransDate, T1.tblDebitTransfer_TransValue, T1.tblDebitTransfer_Narrative)
    FROM (
        SELECT 
            T.TransID AS tblDebitTransfer_TransID, 
            T.Bank AS tblDebitTransfer_Bank, 
            T.AccountType AS tblDebitTransfer_AccountType, 
            T.AccountNo AS tblDebitTransfer_AccountNo, 
            T.TransDate AS tblDebitTransfer_TransDate, 
            T.TransValue AS tblDebitTransfer_TransValue, 
            T.Narrative AS tblDebitTransfer_Narrative, 
            True AS _from0
        FROM Entities.tblDebitTransfers AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblDebtorsLetters view. Its conceptual set name also equals the store set name.
        ''' TransType, TransID and TransLineNo are copied as plain values with no join to any
        ''' transaction view.
        ''' </summary>
        Private Function GetView41() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' DebtorsLetter is the first of eight arguments, followed by TransType, TransID,
            ' TransLineNo, LetterNo, Status, LetterDate and BillingType, in store-type order.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDebtorsLetters", "
    SELECT VALUE -- Constructing tblDebtorsLetters
        [Models.Store.tblDebtorsLetters](T1.tblDebtorsLetters_DebtorsLetter, T1.tblDebtorsLetters_TransType, T1.tblDebtorsLetters_TransID, T1.tblDebtorsLetters_TransLineNo, T1.tblDebtorsLetters_LetterNo, T1.tblDebtorsLetters_Status, T1.tblDebtorsLetters_LetterDate, T1.tblDebtorsLetters_BillingType)
    FROM (
        SELECT 
            T.DebtorsLetter AS tblDebtorsLetters_DebtorsLetter, 
            T.TransType AS tblDebtorsLetters_TransType, 
            T.TransID AS tblDebtorsLetters_TransID, 
            T.TransLineNo AS tblDebtorsLetters_TransLineNo, 
            T.LetterNo AS tblDebtorsLetters_LetterNo, 
            T.Status AS tblDebtorsLetters_Status, 
            T.LetterDate AS tblDebtorsLetters_LetterDate, 
            T.BillingType AS tblDebtorsLetters_BillingType, 
            True AS _from0
        FROM Entities.tblDebtorsLetters AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblDepartment view. It takes five properties from Entities.tblDepartments.
        ''' DepartmentShortDsc comes last, after Archive, rather than next to DepartmentDsc.
        ''' </summary>
        Private Function GetView42() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDepartment", "
    SELECT VALUE -- Constructing tblDepartment
        [Models.Store.tblDepartment](T1.tblDepartment_Department, T1.tblDepartment_DepartmentDsc, T1.tblDepartment_FinancialCode, T1.tblDepartment_Archive, T1.tblDepartment_DepartmentShortDsc)
    FROM (
        SELECT 
            T.Department AS tblDepartment_Department, 
            T.DepartmentDsc AS tblDepartment_DepartmentDsc, 
            T.FinancialCode AS tblDepartment_FinancialCode, 
            T.Archive AS tblDepartment_Archive, 
            T.DepartmentShortDsc AS tblDepartment_DepartmentShortDsc, 
            True AS _from0
        FROM Entities.tblDepartments AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblDiary view, fed from Entities.tblDiaries. This shows that the plural form is not
        ''' always the key plus "s": tblDiary becomes tblDiaries. When adding a view, take the FROM
        ''' name from the conceptual container, not from a naming rule.
        ''' </summary>
        Private Function GetView43() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' Seven arguments: DiaryID, then DiaryEventID and SessionNo, then StartDateTime,
            ' Duration, Description and Reminder. Duration is stored as given and is not derived
            ' from StartDateTime.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiary", "
    SELECT VALUE -- Constructing tblDiary
        [Models.Store.tblDiary](T1.tblDiary_DiaryID, T1.tblDiary_DiaryEventID, T1.tblDiary_SessionNo, T1.tblDiary_StartDateTime, T1.tblDiary_Duration, T1.tblDiary_Description, T1.tblDiary_Reminder)
    FROM (
        SELECT 
            T.DiaryID AS tblDiary_DiaryID, 
            T.DiaryEventID AS tblDiary_DiaryEventID, 
            T.SessionNo AS tblDiary_SessionNo, 
            T.StartDateTime AS tblDiary_StartDateTime, 
            T.Duration AS tblDiary_Duration, 
            T.Description AS tblDiary_Description, 
            T.Reminder AS tblDiary_Reminder, 
            True AS _from0
        FROM Entities.tblDiaries AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblDiaryActivity view, from Entities.tblDiaryActivities (again the "y" becomes "ies").
        ''' It takes ten properties. Duration and ChargeableDuration are separate copied values, and
        ''' neither is computed from the other here.
        ''' </summary>
        Private Function GetView44() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' DiaryID is the second argument, after DiaryActivityID. Notes comes last, after
            ' BillingStatus and TaskResult, matching the store type's declared order.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryActivity", "
    SELECT VALUE -- Constructing tblDiaryActivity
        [Models.Store.tblDiaryActivity](T1.tblDiaryActivity_DiaryActivityID, T1.tblDiaryActivity_DiaryID, T1.tblDiaryActivity_SessionMakeUpNo, T1.tblDiaryActivity_StartDateTime, T1.tblDiaryActivity_Duration, T1.tblDiaryActivity_ChargeableDuration, T1.tblDiaryActivity_CentreRoom, T1.tblDiaryActivity_BillingStatus, T1.tblDiaryActivity_TaskResult, T1.tblDiaryActivity_Notes)
    FROM (
        SELECT 
            T.DiaryActivityID AS tblDiaryActivity_DiaryActivityID, 
            T.DiaryID AS tblDiaryActivity_DiaryID, 
            T.SessionMakeUpNo AS tblDiaryActivity_SessionMakeUpNo, 
            T.StartDateTime AS tblDiaryActivity_StartDateTime, 
            T.Duration AS tblDiaryActivity_Duration, 
            T.ChargeableDuration AS tblDiaryActivity_ChargeableDuration, 
            T.CentreRoom AS tblDiaryActivity_CentreRoom, 
            T.BillingStatus AS tblDiaryActivity_BillingStatus, 
            T.TaskResult AS tblDiaryActivity_TaskResult, 
            T.Notes AS tblDiaryActivity_Notes, 
            True AS _from0
        FROM Entities.tblDiaryActivities AS T
    ) AS T1")
            Return result
        End Function
    End Class
End Namespace
