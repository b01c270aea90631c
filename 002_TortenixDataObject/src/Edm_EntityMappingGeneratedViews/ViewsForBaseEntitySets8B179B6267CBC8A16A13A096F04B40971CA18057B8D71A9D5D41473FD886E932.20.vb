' Maps a set of entity extents between the conceptual container "Entities" and the store container
' "ModelsStoreContainer" for the Entity Framework view container base class. Each GetViewNNN
' method returns a pair: the key names the extent being defined, and the value is an Entity SQL
' query that builds that extent from the matching extent on the other side. Most methods build a
' conceptual set from a store table. GetView468, GetView469 and GetView472 go the other way,
' building a store table from a conceptual set. Short queries are single literals, while long ones
' are assembled in a StringBuilder from fragments whose order must be kept.
Option Strict Off
Option Explicit On

Imports System.Data.Mapping
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Defines the "Entities.tblDLInvoiceLines" set as a straight copy of the store table
        ''' tblDLInvoiceLine, with no filter or join, so each store row yields exactly one entity.
        ''' </summary>
        Private Function GetView463() As KeyValuePair(Of String, String)

            ' The inner SELECT renames each store column with a "tblDLInvoiceLine_" prefix, and
            ' the outer type constructor reads those aliases back by position. For example,
            ' T.VATRate becomes tblDLInvoiceLine_VATRate, which is the seventh of the 16
            ' constructor arguments. Adding or reordering a column means editing both the alias
            ' list and the constructor list in the same order.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblDLInvoiceLines", "
    SELECT VALUE -- Constructing tblDLInvoiceLines
        [Models.tblDLInvoiceLine](T1.tblDLInvoiceLine_TransID, T1.tblDLInvoiceLine_TransLineNo, T1.tblDLInvoiceLine_GoodsValue, T1.tblDLInvoiceLine_SourceType, T1.tblDLInvoiceLine_SourceID, T1.tblDLInvoiceLine_VATCode, T1.tblDLInvoiceLine_VATRate, T1.tblDLInvoiceLine_VATValue, T1.tblDLInvoiceLine_Narrative, T1.tblDLInvoiceLine_TransLineID, T1.tblDLInvoiceLine_LedgerCodeID, T1.tblDLInvoiceLine_Funding, T1.tblDLInvoiceLine_Department, T1.tblDLInvoiceLine_PupilID, T1.tblDLInvoiceLine_ActivityRate, T1.tblDLInvoiceLine_SchoolID)
    FROM (
        SELECT 
            T.TransID AS tblDLInvoiceLine_TransID, 
            T.TransLineNo AS tblDLInvoiceLine_TransLineNo, 
            T.GoodsValue AS tblDLInvoiceLine_GoodsValue, 
            T.SourceType AS tblDLInvoiceLine_SourceType, 
            T.SourceID AS tblDLInvoiceLine_SourceID, 
            T.VATCode AS tblDLInvoiceLine_VATCode, 
            T.VATRate AS tblDLInvoiceLine_VATRate, 
            T.VATValue AS tblDLInvoiceLine_VATValue, 
            T.Narrative AS tblDLInvoiceLine_Narrative, 
            T.TransLineID AS tblDLInvoiceLine_TransLineID, 
            T.LedgerCodeID AS tblDLInvoiceLine_LedgerCodeID, 
            T.Funding AS tblDLInvoiceLine_Funding, 
            T.Department AS tblDLInvoiceLine_Department, 
            T.PupilID AS tblDLInvoiceLine_PupilID, 
            T.ActivityRate AS tblDLInvoiceLine_ActivityRate, 
            T.SchoolID AS tblDLInvoiceLine_SchoolID, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLInvoiceLine AS T
    ) AS T1")

            ' The pair is rebuilt on every call, and no state is cached in the class.
            Return result

        End Function

        ''' <summary>
        ''' Defines "Entities.tblResources" from the store table tblResource, column for column,
        ''' across 29 properties. The query is too long for one literal here, so it is concatenated
        ''' in pieces.
        ''' </summary>
        Private Function GetView464() As KeyValuePair(Of String, String)

            ' The number is only the builder's starting capacity. If the appended text is longer,
            ' StringBuilder grows on its own, so a wrong value changes allocation but never the
            ' resulting query.
            Dim builder As StringBuilder = New StringBuilder(2623)

            ' The "--" starts an Entity SQL comment that runs to the end of its line. The line
            ' break after "tblResources" is therefore required; without it, the type constructor
            ' that follows would be swallowed by the comment.
            builder.Append("
    SELECT VALUE -- Constructing tblResources
        [Models.tblResource](T1")


            ' Fragments break in the middle of identifiers, so only the concatenated text is
            ' meaningful. For example, ".tblRe" here and "source_PurchaseDate" in the next call
            ' join to form "tblResource_PurchaseDate". Inserting, dropping or reordering a single
            ' Append corrupts a column name.
            builder.Append(".tblResource_ResourceID, T1.tblResource_SerialNo, T1.tblResource_RefID, T1.tblRe")

            builder.Append("source_PurchaseDate, T1.tblResource_Model, T1.tblResource_Make, T1.tblResource_C")

            builder.Append("urrentValue, T1.tblResource_DisposedOfReason, T1.tblResource_DisposedOfDate, T1.")

            builder.Append("tblResource_Notes, T1.tblResource_ResourceStatus, T1.tblResource_OriginalValue, ")

            builder.Append("T1.tblResource_Supplier, T1.tblResource_OrderNo, T1.tblResource_SuppliersInvoice")

            builder.Append("No, T1.tblResource_ResourceFunction, T1.tblResource_InsuranceValue, T1.tblResour")

            builder.Append("ce_InsuranceRef, T1.tblResource_Owner, T1.tblResource_Variation, T1.tblResource_")

            builder.Append("LocationSection, T1.tblResource_DateLastTested, T1.tblResource_DateLastStockTake")

            builder.Append(", T1.tblResource_ResourceType, T1.tblResource_ResourceLocation, T1.tblResource_A")

            builder.Append("rchive, T1.tblResource_Barcode, T1.tblResource_Condition, T1.tblResource_Accesso")

            ' This fragment closes the constructor argument list and opens the derived table whose
            ' aliases those arguments refer to.
            builder.Append("ries)
    FROM (
        SELECT 
            T.ResourceID AS tblResource_Reso")

            builder.Append("urceID, 
            T.SerialNo AS tblResource_SerialNo, 
            T.RefID ")

            builder.Append("AS tblResource_RefID, 
            T.PurchaseDate AS tblResource_PurchaseDate, ")

            builder.Append("
            T.Model AS tblResource_Model, 
            T.Make AS tblResource_")

            builder.Append("Make, 
            T.CurrentValue AS tblResource_CurrentValue, 
            T.")

            builder.Append("DisposedOfReason AS tblResource_DisposedOfReason, 
            T.DisposedOfDate")

            builder.Append(" AS tblResource_DisposedOfDate, 
            T.Notes AS tblResource_Notes, 
  ")

            builder.Append("          T.ResourceStatus AS tblResource_ResourceStatus, 
            T.Origin")

            builder.Append("alValue AS tblResource_OriginalValue, 
            T.Supplier AS tblResource_Su")

            builder.Append("pplier, 
            T.OrderNo AS tblResource_OrderNo, 
            T.Supplier")

            builder.Append("sInvoiceNo AS tblResource_SuppliersInvoiceNo, 
            T.ResourceFunction A")

            builder.Append("S tblResource_ResourceFunction, 
            T.InsuranceValue AS tblResource_In")

            builder.Append("suranceValue, 
            T.InsuranceRef AS tblResource_InsuranceRef, 
      ")

            builder.Append("      T.Owner AS tblResource_Owner, 
            T.Variation AS tblResource_Var")

            builder.Append("iation, 
            T.LocationSection AS tblResource_LocationSection, 
      ")

            builder.Append("      T.DateLastTested AS tblResource_DateLastTested, 
            T.DateLastSt")

            builder.Append("ockTake AS tblResource_DateLastStockTake, 
            T.ResourceType AS tblRes")

            builder.Append("ource_ResourceType, 
            T.ResourceLocation AS tblResource_ResourceLoca")

            builder.Append("tion, 
            T.Archive AS tblResource_Archive, 
            T.Barcode AS")

            builder.Append(" tblResource_Barcode, 
            T.Condition AS tblResource_Condition, 
    ")

            builder.Append("        T.Accessories AS tblResource_Accessories, 
            True AS _from0
")

            ' The derived table is named T1, and this is the name every argument in the outer
            ' constructor is qualified with.
            builder.Append("        FROM ModelsStoreContainer.tblResource AS T
    ) AS T1")

            ' ToString is called once, after all fragments are appended, so the value holds the
            ' complete query.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblResources", builder.ToString())

            Return result

        End Function

        ''' <summary>
        ''' Defines "Entities.tblTeacherPayClaims" as a one-to-one projection of the store table
        ''' tblTeacherPayClaim, with 17 properties. Its key column is named TeacherPayClaim, the
        ''' same as the type minus the prefix.
        ''' </summary>
        Private Function GetView465() As KeyValuePair(Of String, String)

            ' Apart from the renaming, no column is transformed. Values pass unchanged from the
            ' store column to the entity property of the same suffix, such as T.STDPay to
            ' tblTeacherPayClaim_STDPay.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblTeacherPayClaims", "
    SELECT VALUE -- Constructing tblTeacherPayClaims
        [Models.tblTeacherPayClaim](T1.tblTeacherPayClaim_TeacherPayClaim, T1.tblTeacherPayClaim_SourceType, T1.tblTeacherPayClaim_SourceID, T1.tblTeacherPayClaim_TeacherID, T1.tblTeacherPayClaim_PayClaimProcessed, T1.tblTeacherPayClaim_STDPay, T1.tblTeacherPayClaim_SundryPay, T1.tblTeacherPayClaim_BackPay, T1.tblTeacherPayClaim_SickPay, T1.tblTeacherPayClaim_Expenses, T1.tblTeacherPayClaim_VAT, T1.tblTeacherPayClaim_PayScalePoint, T1.tblTeacherPayClaim_PayScale, T1.tblTeacherPayClaim_Duration, T1.tblTeacherPayClaim_LedgerCode, T1.tblTeacherPayClaim_PayClaimDate, T1.tblTeacherPayClaim_VenueContactID)
    FROM (
        SELECT 
            T.TeacherPayClaim AS tblTeacherPayClaim_TeacherPayClaim, 
            T.SourceType AS tblTeacherPayClaim_SourceType, 
            T.SourceID AS tblTeacherPayClaim_SourceID, 
            T.TeacherID AS tblTeacherPayClaim_TeacherID, 
            T.PayClaimProcessed AS tblTeacherPayClaim_PayClaimProcessed, 
            T.STDPay AS tblTeacherPayClaim_STDPay, 
            T.SundryPay AS tblTeacherPayClaim_SundryPay, 
            T.BackPay AS tblTeacherPayClaim_BackPay, 
            T.SickPay AS tblTeacherPayClaim_SickPay, 
            T.Expenses AS tblTeacherPayClaim_Expenses, 
            T.VAT AS tblTeacherPayClaim_VAT, 
            T.PayScalePoint AS tblTeacherPayClaim_PayScalePoint, 
            T.PayScale AS tblTeacherPayClaim_PayScale, 
            T.Duration AS tblTeacherPayClaim_Duration, 
            T.LedgerCode AS tblTeacherPayClaim_LedgerCode, 
            T.PayClaimDate AS tblTeacherPayClaim_PayClaimDate, 
            T.VenueContactID AS tblTeacherPayClaim_VenueContactID, 
            True AS _from0
        FROM ModelsStoreContainer.tblTeacherPayClaim AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Defines "Entities.tblUsers" from the store table tblUser, covering 27 properties. It is
        ''' built through a StringBuilder in the same way as GetView464.
        ''' </summary>
        Private Function GetView466() As KeyValuePair(Of String, String)

            ' This initial capacity affects only how the builder allocates, not the text it
            ' produces.
            Dim builder As StringBuilder = New StringBuilder(2560)

            ' As in the other builders, the line break after the "--" comment must stay so that
            ' "[Models.tblUser]" is parsed as code.
            builder.Append("
    SELECT VALUE -- Constructing tblUsers
        [Models.tblUser](T1.tblUser")


            builder.Append("_UserID, T1.tblUser_DomainLoginID, T1.tblUser_LoginPassword, T1.tblUser_EmailSig")

            builder.Append("nature, T1.tblUser_AllowLiveAccess, T1.tblUser_AllowBackOfficeAccess, T1.tblUser")

            builder.Append("_SecurityLevel, T1.tblUser_ShowTipOfTheDay, T1.tblUser_ShowTaskPane, T1.tblUser_")

            builder.Append("ShowTasksWidth, T1.tblUser_LastDisplayedTip, T1.tblUser_DisplaySettings, T1.tblU")

            builder.Append("ser_WidgetsColumn1, T1.tblUser_WidgetsColumn2, T1.tblUser_ShowStartUpHelp, T1.tb")

            builder.Append("lUser_ShowSoftwareUpdateMessage, T1.tblUser_CheckSpellingOnNotes, T1.tblUser_Las")

            builder.Append("tSMSReplyDate, T1.tblUser_Theme, T1.tblUser_LastLoginDateWeb, T1.tblUser_LastLog")

            builder.Append("inDateMobile, T1.tblUser_FailedPasswordAttemptCount, T1.tblUser_PasswordChangeRe")

            builder.Append("quired, T1.tblUser_IsLockedOut, T1.tblUser_LoginAttempt, T1.tblUser_Archive, T1.")

            ' This fragment ends the constructor with TelephoneNumber and starts the inner SELECT.
            ' Its last characters, "t", continue into "blUser_UserID" in the next Append.
            builder.Append("tblUser_TelephoneNumber)
    FROM (
        SELECT 
            T.UserID AS t")

            builder.Append("blUser_UserID, 
            T.DomainLoginID AS tblUser_DomainLoginID, 
       ")

            builder.Append("     T.LoginPassword AS tblUser_LoginPassword, 
            T.EmailSignature AS")

            builder.Append(" tblUser_EmailSignature, 
            T.AllowLiveAccess AS tblUser_AllowLiveAcc")

            builder.Append("ess, 
            T.AllowBackOfficeAccess AS tblUser_AllowBackOfficeAccess, 
 ")

            builder.Append("           T.SecurityLevel AS tblUser_SecurityLevel, 
            T.ShowTipOfTh")

            builder.Append("eDay AS tblUser_ShowTipOfTheDay, 
            T.ShowTaskPane AS tblUser_ShowTas")

            builder.Append("kPane, 
            T.ShowTasksWidth AS tblUser_ShowTasksWidth, 
            T")

            builder.Append(".LastDisplayedTip AS tblUser_LastDisplayedTip, 
            T.DisplaySettings A")

            builder.Append("S tblUser_DisplaySettings, 
            T.WidgetsColumn1 AS tblUser_WidgetsColu")

            builder.Append("mn1, 
            T.WidgetsColumn2 AS tblUser_WidgetsColumn2, 
            T.S")

            builder.Append("howStartUpHelp AS tblUser_ShowStartUpHelp, 
            T.ShowSoftwareUpdateMes")

            builder.Append("sage AS tblUser_ShowSoftwareUpdateMessage, 
            T.CheckSpellingOnNotes ")

            builder.Append("AS tblUser_CheckSpellingOnNotes, 
            T.LastSMSReplyDate AS tblUser_Las")

            builder.Append("tSMSReplyDate, 
            T.Theme AS tblUser_Theme, 
            T.LastLogin")

            builder.Append("DateWeb AS tblUser_LastLoginDateWeb, 
            T.LastLoginDateMobile AS tblU")

            builder.Append("ser_LastLoginDateMobile, 
            T.FailedPasswordAttemptCount AS tblUser_F")

            builder.Append("ailedPasswordAttemptCount, 
            T.PasswordChangeRequired AS tblUser_Pas")

            builder.Append("swordChangeRequired, 
            T.IsLockedOut AS tblUser_IsLockedOut, 
     ")

            builder.Append("       T.LoginAttempt AS tblUser_LoginAttempt, 
            T.Archive AS tblUse")

            builder.Append("r_Archive, 
            T.TelephoneNumber AS tblUser_TelephoneNumber, 
       ")

            ' This closes the inner query over ModelsStoreContainer.tblUser and names the result
            ' T1, which the constructor arguments depend on.
            builder.Append("     True AS _from0
        FROM ModelsStoreContainer.tblUser AS T
    ) AS T1")

            ' Appending an empty string leaves the builder's contents unchanged.
            builder.Append("")

            ' The key is the plural conceptual set name, while the query reads the singular store
            ' table.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblUsers", builder.ToString())

            Return result

        End Function

        ''' <summary>
        ''' Defines "Entities.tblPublishErrors" from the store table tblPublishError with 10
        ''' properties. The literal is short enough to need no builder.
        ''' </summary>
        Private Function GetView467() As KeyValuePair(Of String, String)

            ' The constructor arguments list the ten aliases in the same order as the inner
            ' SELECT, from PublishErrorID through PublishDateTime.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblPublishErrors", "
    SELECT VALUE -- Constructing tblPublishErrors
        [Models.tblPublishError](T1.tblPublishError_PublishErrorID, T1.tblPublishError_ContactID, T1.tblPublishError_MailTo, T1.tblPublishError_MailCC, T1.tblPublishError_MailBCC, T1.tblPublishError_MailSubject, T1.tblPublishError_FromEmail, T1.tblPublishError_UserID, T1.tblPublishError_ErrorMessage, T1.tblPublishError_PublishDateTime)
    FROM (
        SELECT 
            T.PublishErrorID AS tblPublishError_PublishErrorID, 
            T.ContactID AS tblPublishError_ContactID, 
            T.MailTo AS tblPublishError_MailTo, 
            T.MailCC AS tblPublishError_MailCC, 
            T.MailBCC AS tblPublishError_MailBCC, 
            T.MailSubject AS tblPublishError_MailSubject, 
            T.FromEmail AS tblPublishError_FromEmail, 
            T.UserID AS tblPublishError_UserID, 
            T.ErrorMessage AS tblPublishError_ErrorMessage, 
            T.PublishDateTime AS tblPublishError_PublishDateTime, 
            True AS _from0
        FROM ModelsStoreContainer.tblPublishError AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Works in the store direction: it defines the store table
        ''' "ModelsStoreContainer.tblAuditEntry" from the conceptual set Entities.tblAuditEntries.
        ''' The constructed type is therefore Models.Store.tblAuditEntry rather than the conceptual
        ''' type.
        ''' </summary>
        Private Function GetView468() As KeyValuePair(Of String, String)

            ' It carries the same 12 columns in the same order as GetView470, which maps the
            ' opposite way. A column added to one should be added to both so the two directions
            ' stay symmetric.
            Dim result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAuditEntry", "
    SELECT VALUE -- Constructing tblAuditEntry
        [Models.Store.tblAuditEntry](T1.tblAuditEntry_AuditEntryID, T1.tblAuditEntry_ParentAuditEntry, T1.tblAuditEntry_EntryDate, T1.tblAuditEntry_SourceType, T1.tblAuditEntry_InternalOnly, T1.tblAuditEntry_UserID, T1.tblAuditEntry_EntryType, T1.tblAuditEntry_FunctionKey, T1.tblAuditEntry_EntryDsc, T1.tblAuditEntry_RecordKey, T1.tblAuditEntry_RecordDsc, T1.tblAuditEntry_RecordID)
    FROM (
        SELECT 
            T.AuditEntryID AS tblAuditEntry_AuditEntryID, 
            T.ParentAuditEntry AS tblAuditEntry_ParentAuditEntry, 
            T.EntryDate AS tblAuditEntry_EntryDate, 
            T.SourceType AS tblAuditEntry_SourceType, 
            T.InternalOnly AS tblAuditEntry_InternalOnly, 
            T.UserID AS tblAuditEntry_UserID, 
            T.EntryType AS tblAuditEntry_EntryType, 
            T.FunctionKey AS tblAuditEntry_FunctionKey, 
            T.EntryDsc AS tblAuditEntry_EntryDsc, 
            T.RecordKey AS tblAuditEntry_RecordKey, 
            T.RecordDsc AS tblAuditEntry_RecordDsc, 
            T.RecordID AS tblAuditEntry_RecordID, 
            True AS _from0
        FROM Entities.tblAuditEntries AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Store-direction view that builds "ModelsStoreContainer.tblAuditEntryDetail" from
        ''' Entities.tblAuditEntryDetails. It mirrors GetView471 with the same 8 columns.
        ''' </summary>
        Private Function GetView469() As KeyValuePair(Of String, String)

            ' AuditEntryID is copied as a plain column, so any link to tblAuditEntry rows is
            ' carried only by value here, not by a join.
            Dim result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAuditEntryDetail", "
    SELECT VALUE -- Constructing tblAuditEntryDetail
        [Models.Store.tblAuditEntryDetail](T1.tblAuditEntryDetail_AuditEntryDetailID, T1.tblAuditEntryDetail_AuditEntryID, T1.tblAuditEntryDetail_Position, T1.tblAuditEntryDetail_Narrative1, T1.tblAuditEntryDetail_Narrative2, T1.tblAuditEntryDetail_Narrative3, T1.tblAuditEntryDetail_Narrative2ID, T1.tblAuditEntryDetail_Narrative3ID)
    FROM (
        SELECT 
            T.AuditEntryDetailID AS tblAuditEntryDetail_AuditEntryDetailID, 
            T.AuditEntryID AS tblAuditEntryDetail_AuditEntryID, 
            T.Position AS tblAuditEntryDetail_Position, 
            T.Narrative1 AS tblAuditEntryDetail_Narrative1, 
            T.Narrative2 AS tblAuditEntryDetail_Narrative2, 
            T.Narrative3 AS tblAuditEntryDetail_Narrative3, 
            T.Narrative2ID AS tblAuditEntryDetail_Narrative2ID, 
            T.Narrative3ID AS tblAuditEntryDetail_Narrative3ID, 
            True AS _from0
        FROM Entities.tblAuditEntryDetails AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Conceptual-direction counterpart of GetView468: it builds Entities.tblAuditEntries from
        ''' the store table using the identical column list.
        ''' </summary>
        Private Function GetView470() As KeyValuePair(Of String, String)

            ' The only differences from GetView468 are the constructed type (Models versus
            ' Models.Store) and the source extent in the FROM clause.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblAuditEntries", "
    SELECT VALUE -- Constructing tblAuditEntries
        [Models.tblAuditEntry](T1.tblAuditEntry_AuditEntryID, T1.tblAuditEntry_ParentAuditEntry, T1.tblAuditEntry_EntryDate, T1.tblAuditEntry_SourceType, T1.tblAuditEntry_InternalOnly, T1.tblAuditEntry_UserID, T1.tblAuditEntry_EntryType, T1.tblAuditEntry_FunctionKey, T1.tblAuditEntry_EntryDsc, T1.tblAuditEntry_RecordKey, T1.tblAuditEntry_RecordDsc, T1.tblAuditEntry_RecordID)
    FROM (
        SELECT 
            T.AuditEntryID AS tblAuditEntry_AuditEntryID, 
            T.ParentAuditEntry AS tblAuditEntry_ParentAuditEntry, 
            T.EntryDate AS tblAuditEntry_EntryDate, 
            T.SourceType AS tblAuditEntry_SourceType, 
            T.InternalOnly AS tblAuditEntry_InternalOnly, 
            T.UserID AS tblAuditEntry_UserID, 
            T.EntryType AS tblAuditEntry_EntryType, 
            T.FunctionKey AS tblAuditEntry_FunctionKey, 
            T.EntryDsc AS tblAuditEntry_EntryDsc, 
            T.RecordKey AS tblAuditEntry_RecordKey, 
            T.RecordDsc AS tblAuditEntry_RecordDsc, 
            T.RecordID AS tblAuditEntry_RecordID, 
            True AS _from0
        FROM ModelsStoreContainer.tblAuditEntry AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Conceptual-direction counterpart of GetView469, building Entities.tblAuditEntryDetails
        ''' from the store table tblAuditEntryDetail.
        ''' </summary>
        Private Function GetView471() As KeyValuePair(Of String, String)

            ' The eight aliases, including Narrative2ID and Narrative3ID, keep the same order as
            ' in GetView469, so the two views stay aligned.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblAuditEntryDetails", "
    SELECT VALUE -- Constructing tblAuditEntryDetails
        [Models.tblAuditEntryDetail](T1.tblAuditEntryDetail_AuditEntryDetailID, T1.tblAuditEntryDetail_AuditEntryID, T1.tblAuditEntryDetail_Position, T1.tblAuditEntryDetail_Narrative1, T1.tblAuditEntryDetail_Narrative2, T1.tblAuditEntryDetail_Narrative3, T1.tblAuditEntryDetail_Narrative2ID, T1.tblAuditEntryDetail_Narrative3ID)
    FROM (
        SELECT 
            T.AuditEntryDetailID AS tblAuditEntryDetail_AuditEntryDetailID, 
            T.AuditEntryID AS tblAuditEntryDetail_AuditEntryID, 
            T.Position AS tblAuditEntryDetail_Position, 
            T.Narrative1 AS tblAuditEntryDetail_Narrative1, 
            T.Narrative2 AS tblAuditEntryDetail_Narrative2, 
            T.Narrative3 AS tblAuditEntryDetail_Narrative3, 
            T.Narrative2ID AS tblAuditEntryDetail_Narrative2ID, 
            T.Narrative3ID AS tblAuditEntryDetail_Narrative3ID, 
            True AS _from0
        FROM ModelsStoreContainer.tblAuditEntryDetail AS T
    ) AS T1")

            Return result

        End Function

        ''' <summary>
        ''' Store-direction view that defines "ModelsStoreContainer.tblConfiguration" from the
        ''' conceptual set Entities.tblConfigurations, across 27 columns. It pairs with GetView473.
        ''' </summary>
        Private Function GetView472() As KeyValuePair(Of String, String)

            ' This sets the starting capacity only. GetView473 uses a slightly different figure
            ' for the same columns, and neither figure affects the query text.
            Dim builder As StringBuilder = New StringBuilder(2794)

            builder.Append("
    SELECT VALUE -- Constructing tblConfiguration
        [Models.Store.tblCo")


            ' The constructed type is in the Models.Store namespace because the target extent is a
            ' store table.
            builder.Append("nfiguration](T1.tblConfiguration_ID, T1.tblConfiguration_DatabaseMajor, T1.tblCo")

            builder.Append("nfiguration_DatabaseMinor, T1.tblConfiguration_DatabaseRevision, T1.tblConfigura")

            builder.Append("tion_DatabaseVersion, T1.tblConfiguration_BusinessName, T1.tblConfiguration_Addr")

            builder.Append("essLine1, T1.tblConfiguration_AddressLine2, T1.tblConfiguration_Town, T1.tblConf")

            builder.Append("iguration_County, T1.tblConfiguration_Country, T1.tblConfiguration_PostCode, T1.")

            builder.Append("tblConfiguration_TelNo, T1.tblConfiguration_FaxNo, T1.tblConfiguration_EmailAddr")

            builder.Append("ess, T1.tblConfiguration_SharedLocation, T1.tblConfiguration_VATNumber, T1.tblCo")

            builder.Append("nfiguration_CompanyNumber, T1.tblConfiguration_CompanyRegNo, T1.tblConfiguration")

            builder.Append("_UseCountryInAddress, T1.tblConfiguration_UseUserGroups, T1.tblConfiguration_Log")

            builder.Append("inMethod, T1.tblConfiguration_AllowWebAccess, T1.tblConfiguration_DomainName, T1")

            builder.Append(".tblConfiguration_LogoutPeriod, T1.tblConfiguration_MobileDatabaseLocation, T1.t")

            builder.Append("blConfiguration_UseExternalSyncService)
    FROM (
        SELECT 
          ")

            builder.Append("  T.ID AS tblConfiguration_ID, 
            T.DatabaseMajor AS tblConfiguration")

            builder.Append("_DatabaseMajor, 
            T.DatabaseMinor AS tblConfiguration_DatabaseMinor,")

            builder.Append(" 
            T.DatabaseRevision AS tblConfiguration_DatabaseRevision, 
      ")

            builder.Append("      T.DatabaseVersion AS tblConfiguration_DatabaseVersion, 
            T.Bus")

            builder.Append("inessName AS tblConfiguration_BusinessName, 
            T.AddressLine1 AS tblC")

            builder.Append("onfiguration_AddressLine1, 
            T.AddressLine2 AS tblConfiguration_Addr")

            builder.Append("essLine2, 
            T.Town AS tblConfiguration_Town, 
            T.County ")

            builder.Append("AS tblConfiguration_County, 
            T.Country AS tblConfiguration_Country,")

            builder.Append(" 
            T.PostCode AS tblConfiguration_PostCode, 
            T.TelNo AS")

            builder.Append(" tblConfiguration_TelNo, 
            T.FaxNo AS tblConfiguration_FaxNo, 
    ")

            builder.Append("        T.EmailAddress AS tblConfiguration_EmailAddress, 
            T.SharedL")

            builder.Append("ocation AS tblConfiguration_SharedLocation, 
            T.VATNumber AS tblConf")

            builder.Append("iguration_VATNumber, 
            T.CompanyNumber AS tblConfiguration_CompanyNu")

            builder.Append("mber, 
            T.CompanyRegNo AS tblConfiguration_CompanyRegNo, 
         ")

            builder.Append("   T.UseCountryInAddress AS tblConfiguration_UseCountryInAddress, 
            ")

            builder.Append("T.UseUserGroups AS tblConfiguration_UseUserGroups, 
            T.LoginMethod A")

            builder.Append("S tblConfiguration_LoginMethod, 
            T.AllowWebAccess AS tblConfigurati")

            builder.Append("on_AllowWebAccess, 
            T.DomainName AS tblConfiguration_DomainName, 
")

            builder.Append("            T.LogoutPeriod AS tblConfiguration_LogoutPeriod, 
            T.Mob")

            builder.Append("ileDatabaseLocation AS tblConfiguration_MobileDatabaseLocation, 
            T.")

            builder.Append("UseExternalSyncService AS tblConfiguration_UseExternalSyncService, 
           ")

            ' The source here is the conceptual set. This is the detail that makes this a
            ' store-direction view, unlike GetView473, which reads
            ' ModelsStoreContainer.tblConfiguration.
            builder.Append(" True AS _from0
        FROM Entities.tblConfigurations AS T
    ) AS T1")

            ' The key names the store extent, so this query defines how configuration rows are
            ' shaped on the store side.
            Dim result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblConfiguration", builder.ToString())

            Return result

        End Function

        ''' <summary>
        ''' Conceptual-direction counterpart of GetView472. It builds Entities.tblConfigurations
        ''' from the store table with the same 27 columns in the same order.
        ''' </summary>
        Private Function GetView473() As KeyValuePair(Of String, String)

            ' This is an initial capacity only; the builder expands if the joined fragments exceed
            ' it.
            Dim builder As StringBuilder = New StringBuilder(2800)

            builder.Append("
    SELECT VALUE -- Constructing tblConfigurations
        [Models.tblConfigu")


            builder.Append("ration](T1.tblConfiguration_ID, T1.tblConfiguration_DatabaseMajor, T1.tblConfigu")

            builder.Append("ration_DatabaseMinor, T1.tblConfiguration_DatabaseRevision, T1.tblConfiguration_")

            builder.Append("DatabaseVersion, T1.tblConfiguration_BusinessName, T1.tblConfiguration_AddressLi")

            builder.Append("ne1, T1.tblConfiguration_AddressLine2, T1.tblConfiguration_Town, T1.tblConfigura")

            builder.Append("tion_County, T1.tblConfiguration_Country, T1.tblConfiguration_PostCode, T1.tblCo")

            builder.Append("nfiguration_TelNo, T1.tblConfiguration_FaxNo, T1.tblConfiguration_EmailAddress, ")

            builder.Append("T1.tblConfiguration_SharedLocation, T1.tblConfiguration_VATNumber, T1.tblConfigu")

            builder.Append("ration_CompanyNumber, T1.tblConfiguration_CompanyRegNo, T1.tblConfiguration_UseC")

            builder.Append("ountryInAddress, T1.tblConfiguration_UseUserGroups, T1.tblConfiguration_LoginMet")

            builder.Append("hod, T1.tblConfiguration_AllowWebAccess, T1.tblConfiguration_DomainName, T1.tblC")

            builder.Append("onfiguration_LogoutPeriod, T1.tblConfiguration_MobileDatabaseLocation, T1.tblCon")

            ' The fragment ends the constructor after UseExternalSyncService and opens the inner
            ' SELECT. Its trailing "T.I" joins with "D" in the next call to form T.ID.
            builder.Append("figuration_UseExternalSyncService)
    FROM (
        SELECT 
            T.I")

            builder.Append("D AS tblConfiguration_ID, 
            T.DatabaseMajor AS tblConfiguration_Data")

            builder.Append("baseMajor, 
            T.DatabaseMinor AS tblConfiguration_DatabaseMinor, 
  ")

            builder.Append("          T.DatabaseRevision AS tblConfiguration_DatabaseRevision, 
           ")

            builder.Append(" T.DatabaseVersion AS tblConfiguration_DatabaseVersion, 
            T.Business")

            builder.Append("Name AS tblConfiguration_BusinessName, 
            T.AddressLine1 AS tblConfig")

            builder.Append("uration_AddressLine1, 
            T.AddressLine2 AS tblConfiguration_AddressLi")

            builder.Append("ne2, 
            T.Town AS tblConfiguration_Town, 
            T.County AS tb")

            builder.Append("lConfiguration_County, 
            T.Country AS tblConfiguration_Country, 
  ")

            builder.Append("          T.PostCode AS tblConfiguration_PostCode, 
            T.TelNo AS tblC")

            builder.Append("onfiguration_TelNo, 
            T.FaxNo AS tblConfiguration_FaxNo, 
         ")

            builder.Append("   T.EmailAddress AS tblConfiguration_EmailAddress, 
            T.SharedLocati")

            builder.Append("on AS tblConfiguration_SharedLocation, 
            T.VATNumber AS tblConfigura")

            builder.Append("tion_VATNumber, 
            T.CompanyNumber AS tblConfiguration_CompanyNumber,")

            builder.Append(" 
            T.CompanyRegNo AS tblConfiguration_CompanyRegNo, 
            T.")

            builder.Append("UseCountryInAddress AS tblConfiguration_UseCountryInAddress, 
            T.Use")

            builder.Append("UserGroups AS tblConfiguration_UseUserGroups, 
            T.LoginMethod AS tbl")

            builder.Append("Configuration_LoginMethod, 
            T.AllowWebAccess AS tblConfiguration_Al")

            builder.Append("lowWebAccess, 
            T.DomainName AS tblConfiguration_DomainName, 
     ")

            builder.Append("       T.LogoutPeriod AS tblConfiguration_LogoutPeriod, 
            T.MobileDa")

            builder.Append("tabaseLocation AS tblConfiguration_MobileDatabaseLocation, 
            T.UseEx")

            builder.Append("ternalSyncService AS tblConfiguration_UseExternalSyncService, 
            True")

            ' This names the source store table and closes the derived table T1 that the outer
            ' constructor reads from.
            builder.Append(" AS _from0
        FROM ModelsStoreContainer.tblConfiguration AS T
    ) AS T1")

            ' This empty Append adds no characters, so the final string is the concatenation of
            ' the preceding fragments alone.
            builder.Append("")

            ' It returns the conceptual set name paired with the assembled query, mirroring the
            ' pair produced by GetView472.
            Dim result = New KeyValuePair(Of String, String)("Entities.tblConfigurations", builder.ToString())

            Return result

        End Function


    End Class

End Namespace
