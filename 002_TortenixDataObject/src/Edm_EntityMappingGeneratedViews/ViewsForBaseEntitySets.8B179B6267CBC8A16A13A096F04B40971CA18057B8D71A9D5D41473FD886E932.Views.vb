' Supplies Entity SQL views that tell Entity Framework how to build each entity set in the
' Entities container from one table in ModelsStoreContainer. Each private function takes no
' arguments and touches no shared state. Each returns a KeyValuePair whose key is the set name and
' whose value is the query text. Every query has the same two layers: an inner SELECT renames each
' store column to a <type>_<column> alias and adds a constant True AS _from0, and an outer SELECT
' VALUE passes those aliases to the entity type's constructor. No view joins or filters, so each
' set maps its table row for row.
Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Each GetView method pairs an entity set name in the Entities container with the Entity
        ''' SQL text that builds that set from its store table. Entity Framework parses this text
        ''' when the view is loaded. A misspelled column or property therefore shows up at that
        ''' point, not at compile time.
        ''' </summary>
        Private Function GetView283() As KeyValuePair(Of String, String)
            ' The literal keeps its line breaks. The "--" after SELECT VALUE starts an Entity SQL
            ' comment that runs to the end of that line. Joining the first two lines would turn
            ' the constructor call into part of the comment.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDiaryTeacherActivityBreaks", _
"
    SELECT VALUE -- Constructing tblDiaryTeacherActivityBreaks
        [Models.tblDiaryTeacherActivityBreak](T1.tblDiaryTeacherActivityBreak_DiaryTeacherActivityBreakID, T1.tblDiaryTeacherActivityBreak_DiaryTeacherActivityID, T1.tblDiaryTeacherActivityBreak_BreakTime, T1.tblDiaryTeacherActivityBreak_BreakDuration, T1.tblDiaryTeacherActivityBreak_PaidBreak)
    FROM (
        SELECT 
            T.DiaryTeacherActivityBreakID AS tblDiaryTeacherActivityBreak_DiaryTeacherActivityBreakID, 
            T.DiaryTeacherActivityID AS tblDiaryTeacherActivityBreak_DiaryTeacherActivityID, 
            T.BreakTime AS tblDiaryTeacherActivityBreak_BreakTime, 
            T.BreakDuration AS tblDiaryTeacherActivityBreak_BreakDuration, 
            T.PaidBreak AS tblDiaryTeacherActivityBreak_PaidBreak, 
            True AS _from0
        FROM ModelsStoreContainer.tblDiaryTeacherActivityBreak AS T
    ) AS T1")
            ' No field caches the pair, so every call builds a new pair with the same key and
            ' text. Calling any GetView function more than once, or in any order against the
            ' others, gives the same result.
            Return result
        End Function

        ''' <summary>
        ''' Three names appear here and none is derived from another. The key uses the plural set
        ''' name tblDiaryUsers, the constructor uses the singular type Models.tblDiaryUser, and FROM
        ''' names the singular store table. Renaming one does not rename the others.
        ''' </summary>
        Private Function GetView284() As KeyValuePair(Of String, String)
            ' Constructor arguments are matched by position to the type's properties, not by name.
            ' Here 15 arguments pair with 15 aliased columns. A new property on tblDiaryUser needs
            ' both a column in the inner SELECT and an argument at that property's position.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDiaryUsers", _
"
    SELECT VALUE -- Constructing tblDiaryUsers
        [Models.tblDiaryUser](T1.tblDiaryUser_DiaryUserId, T1.tblDiaryUser_ContactId, T1.tblDiaryUser_DiaryVenueId, T1.tblDiaryUser_TeacherContractLineDetail, T1.tblDiaryUser_TaskResult, T1.tblDiaryUser_PayAuthorizedBy, T1.tblDiaryUser_OrgStartDateTime, T1.tblDiaryUser_StartDateTime, T1.tblDiaryUser_OrgDuration, T1.tblDiaryUser_Duration, T1.tblDiaryUser_PayAuthorizedDate, T1.tblDiaryUser_PayClaimProcessed, T1.tblDiaryUser_BreakTime, T1.tblDiaryUser_TravelTime, T1.tblDiaryUser_TravelMileage)
    FROM (
        SELECT 
            T.DiaryUserId AS tblDiaryUser_DiaryUserId, 
            T.ContactId AS tblDiaryUser_ContactId, 
            T.DiaryVenueId AS tblDiaryUser_DiaryVenueId, 
            T.TeacherContractLineDetail AS tblDiaryUser_TeacherContractLineDetail, 
            T.TaskResult AS tblDiaryUser_TaskResult, 
            T.PayAuthorizedBy AS tblDiaryUser_PayAuthorizedBy, 
            T.OrgStartDateTime AS tblDiaryUser_OrgStartDateTime, 
            T.StartDateTime AS tblDiaryUser_StartDateTime, 
            T.OrgDuration AS tblDiaryUser_OrgDuration, 
            T.Duration AS tblDiaryUser_Duration, 
            T.PayAuthorizedDate AS tblDiaryUser_PayAuthorizedDate, 
            T.PayClaimProcessed AS tblDiaryUser_PayClaimProcessed, 
            T.BreakTime AS tblDiaryUser_BreakTime, 
            T.TravelTime AS tblDiaryUser_TravelTime, 
            T.TravelMileage AS tblDiaryUser_TravelMileage, 
            True AS _from0
        FROM ModelsStoreContainer.tblDiaryUser AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' This view reads only tblDiaryVenue. The DiaryVenueId that tblDiaryUsers also carries is
        ''' not joined here, so a venue loads whether or not any diary user refers to it.
        ''' </summary>
        Private Function GetView285() As KeyValuePair(Of String, String)
            ' Renaming a store column changes only the T.<column> name to the left of AS. The
            ' tblDiaryVenue_ alias and the T1 reference in the constructor stay as they are.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDiaryVenues", _
"
    SELECT VALUE -- Constructing tblDiaryVenues
        [Models.tblDiaryVenue](T1.tblDiaryVenue_DiaryVenueId, T1.tblDiaryVenue_StartDateTime, T1.tblDiaryVenue_Duration, T1.tblDiaryVenue_SessionNo, T1.tblDiaryVenue_SessionMakeUpNo, T1.tblDiaryVenue_BillingStatus, T1.tblDiaryVenue_Schedule, T1.tblDiaryVenue_TaskResult, T1.tblDiaryVenue_VenueRoom, T1.tblDiaryVenue_ExtraSession, T1.tblDiaryVenue_Modified, T1.tblDiaryVenue_OrgDuration, T1.tblDiaryVenue_OrgStartDateTime, T1.tblDiaryVenue_OrgVenueRoom, T1.tblDiaryVenue_Notes)
    FROM (
        SELECT 
            T.DiaryVenueId AS tblDiaryVenue_DiaryVenueId, 
            T.StartDateTime AS tblDiaryVenue_StartDateTime, 
            T.Duration AS tblDiaryVenue_Duration, 
            T.SessionNo AS tblDiaryVenue_SessionNo, 
            T.SessionMakeUpNo AS tblDiaryVenue_SessionMakeUpNo, 
            T.BillingStatus AS tblDiaryVenue_BillingStatus, 
            T.Schedule AS tblDiaryVenue_Schedule, 
            T.TaskResult AS tblDiaryVenue_TaskResult, 
            T.VenueRoom AS tblDiaryVenue_VenueRoom, 
            T.ExtraSession AS tblDiaryVenue_ExtraSession, 
            T.Modified AS tblDiaryVenue_Modified, 
            T.OrgDuration AS tblDiaryVenue_OrgDuration, 
            T.OrgStartDateTime AS tblDiaryVenue_OrgStartDateTime, 
            T.OrgVenueRoom AS tblDiaryVenue_OrgVenueRoom, 
            T.Notes AS tblDiaryVenue_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblDiaryVenue AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' There is no WHERE clause, so every row of tblDLCreditLine becomes one tblDLCreditLine
        ''' entity. Each of the 13 arguments is a column value passed on unchanged; nothing is
        ''' computed in the query.
        ''' </summary>
        Private Function GetView286() As KeyValuePair(Of String, String)
            ' This view lists Funding before Department, while tblDLCreditLineSubmission lists
            ' Department before Funding. Each view follows its own type's property order, so
            ' argument lists cannot be copied between the two.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDLCreditLines", _
"
    SELECT VALUE -- Constructing tblDLCreditLines
        [Models.tblDLCreditLine](T1.tblDLCreditLine_TransId, T1.tblDLCreditLine_TransLineNo, T1.tblDLCreditLine_SourceType, T1.tblDLCreditLine_SourceID, T1.tblDLCreditLine_VATCode, T1.tblDLCreditLine_VatRate, T1.tblDLCreditLine_GoodsValue, T1.tblDLCreditLine_VatValue, T1.tblDLCreditLine_Narrative, T1.tblDLCreditLine_TransLineID, T1.tblDLCreditLine_LedgerCodeID, T1.tblDLCreditLine_Funding, T1.tblDLCreditLine_Department)
    FROM (
        SELECT 
            T.TransId AS tblDLCreditLine_TransId, 
            T.TransLineNo AS tblDLCreditLine_TransLineNo, 
            T.SourceType AS tblDLCreditLine_SourceType, 
            T.SourceID AS tblDLCreditLine_SourceID, 
            T.VATCode AS tblDLCreditLine_VATCode, 
            T.VatRate AS tblDLCreditLine_VatRate, 
            T.GoodsValue AS tblDLCreditLine_GoodsValue, 
            T.VatValue AS tblDLCreditLine_VatValue, 
            T.Narrative AS tblDLCreditLine_Narrative, 
            T.TransLineID AS tblDLCreditLine_TransLineID, 
            T.LedgerCodeID AS tblDLCreditLine_LedgerCodeID, 
            T.Funding AS tblDLCreditLine_Funding, 
            T.Department AS tblDLCreditLine_Department, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLCreditLine AS T
    ) AS T1")
            ' For checking counts in this view: the inner SELECT has 14 columns, 13 data columns
            ' plus _from0, and the constructor takes 13 arguments. The constructor never reads
            ' _from0, so leave it out of any argument count.
            Return result
        End Function

        ''' <summary>
        ''' Position 10 here is CreditLineSubmission, where tblDLCreditLine has TransLineID. The two
        ''' views match by name, apart from letter case, at positions 1 to 9 and 11, but differ at
        ''' 10, 12 and 13. Match arguments by name before copying any part between them.
        ''' </summary>
        Private Function GetView287() As KeyValuePair(Of String, String)
            ' Spellings such as Vatcode and TransID follow this table's own columns. They differ
            ' in case from VATCode and TransId in tblDLCreditLine, so keep each view as its own
            ' table names them.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDLCreditLineSubmissions", _
"
    SELECT VALUE -- Constructing tblDLCreditLineSubmissions
        [Models.tblDLCreditLineSubmission](T1.tblDLCreditLineSubmission_TransID, T1.tblDLCreditLineSubmission_TransLineNo, T1.tblDLCreditLineSubmission_SourceType, T1.tblDLCreditLineSubmission_SourceID, T1.tblDLCreditLineSubmission_Vatcode, T1.tblDLCreditLineSubmission_VatRate, T1.tblDLCreditLineSubmission_GoodsValue, T1.tblDLCreditLineSubmission_VatValue, T1.tblDLCreditLineSubmission_Narrative, T1.tblDLCreditLineSubmission_CreditLineSubmission, T1.tblDLCreditLineSubmission_LedgerCodeID, T1.tblDLCreditLineSubmission_Department, T1.tblDLCreditLineSubmission_Funding)
    FROM (
        SELECT 
            T.TransID AS tblDLCreditLineSubmission_TransID, 
            T.TransLineNo AS tblDLCreditLineSubmission_TransLineNo, 
            T.SourceType AS tblDLCreditLineSubmission_SourceType, 
            T.SourceID AS tblDLCreditLineSubmission_SourceID, 
            T.Vatcode AS tblDLCreditLineSubmission_Vatcode, 
            T.VatRate AS tblDLCreditLineSubmission_VatRate, 
            T.GoodsValue AS tblDLCreditLineSubmission_GoodsValue, 
            T.VatValue AS tblDLCreditLineSubmission_VatValue, 
            T.Narrative AS tblDLCreditLineSubmission_Narrative, 
            T.CreditLineSubmission AS tblDLCreditLineSubmission_CreditLineSubmission, 
            T.LedgerCodeID AS tblDLCreditLineSubmission_LedgerCodeID, 
            T.Department AS tblDLCreditLineSubmission_Department, 
            T.Funding AS tblDLCreditLineSubmission_Funding, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLCreditLineSubmission AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' This view is built with a StringBuilder rather than one literal. The pair it returns has
        ''' the same shape as in the other methods: set name as key, view text as value.
        ''' </summary>
        Private Function GetView288() As KeyValuePair(Of String, String)
            ' The result stays unassigned until the builder holds the whole text. The method has
            ' no branch, so it is assigned exactly once, just before the Return.
            Dim result As KeyValuePair(Of String, String)
            ' 2244 is only the starting capacity. If the text grows past it the builder enlarges
            ' itself, so the number does not have to track edits to the view.
            Dim builder As New System.Text.StringBuilder(2244)
            ' The first chunk opens with a line break and holds the SELECT VALUE line with its
            ' trailing -- comment, then a second line break. That second break is what moves the
            ' constructor text out of the comment, so it must stay between the comment and
            ' [Models.tblDL.
            builder.Append("
    SELECT VALUE -- Constructing tblDLCreditSubmissions
        [Models.tblDL")
            ' The chunks split identifiers mid-word, for example "tblDLCreditSubmissi" followed by
            ' "on_TransDate". Append adds no separator, so only the joined text counts. Check
            ' every edit against the concatenation, not against a single chunk.
            builder.Append("CreditSubmission](T1.tblDLCreditSubmission_TransID, T1.tblDLCreditSubmissi")
            ' This chunk finishes TransDate, carries BillingPeriod whole, and starts TransValue.
            ' The next chunk completes that name with sion_TransValue.
            builder.Append("on_TransDate, T1.tblDLCreditSubmission_BillingPeriod, T1.tblDLCreditSubmis")
            builder.Append("sion_TransValue, T1.tblDLCreditSubmission_OrderNo, T1.tblDLCreditSubmissio")
            builder.Append("n_PrintRequired, T1.tblDLCreditSubmission_FootNotes, T1.tblDLCreditSubmiss")
            builder.Append("ion_CreditHeading, T1.tblDLCreditSubmission_Debtor, T1.tblDLCreditSubmissi")
            ' Here the split falls early in the name: tblDLCreditS ends this chunk and
            ' ubmission_AuthorisedDate starts the next. Renaming AuthorisedDate touches only the
            ' next chunk, but renaming the tblDLCreditSubmission prefix touches both.
            builder.Append("on_InvoiceTransID, T1.tblDLCreditSubmission_CreditTransID, T1.tblDLCreditS")
            builder.Append("ubmission_AuthorisedDate, T1.tblDLCreditSubmission_AuthorisedBy, T1.tblDLC")
            builder.Append("reditSubmission_RequestReason, T1.tblDLCreditSubmission_RequestedBy, T1.tb")
            ' This chunk starts mid-name. T1.tb at the end of the line above plus
            ' lDLCreditSubmission_SubmissionStatus here form a single argument, so a search for
            ' the full argument name will not find it in either line.
            builder.Append("lDLCreditSubmission_SubmissionStatus, T1.tblDLCreditSubmission_CreditSubmi")
            ' The last constructor argument, CreditReason, is split: T1.tblDLCreditSubmission_C
            ' ends this chunk, and the next chunk starts with reditReason. That next chunk also
            ' closes the constructor's parenthesis and holds the whole FROM clause.
            builder.Append("ssionNo, T1.tblDLCreditSubmission_InvoiceSetID, T1.tblDLCreditSubmission_C")
            ' The constructor takes 19 arguments, matching the 19 aliased columns that follow.
            ' InvoiceTransID and CreditTransID are columns separate from TransID and keep their
            ' own argument positions.
            builder.Append("reditReason)
    FROM (
        SELECT 
            T.TransID AS tblDLCreditSubmission_TransID, 
            T.TransDate AS tblDLCreditSubmission_TransDate, 
            T.BillingPeriod AS tblDLCreditSubmission_BillingPeriod, 
            T.TransValue AS tblDLCreditSubmission_TransValue, 
            T.OrderNo AS tblDLCreditSubmission_OrderNo, 
            T.PrintRequired AS tblDLCreditSubmission_PrintRequired, 
            T.FootNotes AS tblDLCreditSubmission_FootNotes, 
            T.CreditHeading AS tblDLCreditSubmission_CreditHeading, 
            T.Debtor AS tblDLCreditSubmission_Debtor, 
            T.InvoiceTransID AS tblDLCreditSubmission_InvoiceTransID, 
            T.CreditTransID AS tblDLCreditSubmission_CreditTransID, 
            T.AuthorisedDate AS tblDLCreditSubmission_AuthorisedDate, 
            T.AuthorisedBy AS tblDLCreditSubmission_AuthorisedBy, 
            T.RequestReason AS tblDLCreditSubmission_RequestReason, 
            T.RequestedBy AS tblDLCreditSubmission_RequestedBy, 
            T.SubmissionStatus AS tblDLCreditSubmission_SubmissionStatus, 
            T.CreditSubmissionNo AS tblDLCreditSubmission_CreditSubmissionNo, 
            T.InvoiceSetID AS tblDLCreditSubmission_InvoiceSetID, 
            T.CreditReason AS tblDLCreditSubmission_CreditReason, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLCreditSubmission AS T
    ) AS T1")
            ' The set name is attached only after the full text is built. It must still read
            ' exactly "Entities.tblDLCreditSubmissions", as the literal keys in the other methods
            ' do.
            result = New KeyValuePair(Of String, String)("Entities.tblDLCreditSubmissions", builder.ToString())
            ' builder.ToString() has already produced the value string, so the builder is not kept
            ' or returned after this point.
            Return result
        End Function

        ''' <summary>
        ''' InvoiceSetId ends in a lowercase d here, in the column, the alias and the argument
        ''' alike, while tblDLCreditSubmission spells it InvoiceSetID. Each view keeps its own
        ''' table's spelling, and within one view all three places must agree.
        ''' </summary>
        Private Function GetView289() As KeyValuePair(Of String, String)
            ' The constructor takes 16 arguments. TransNo and SummonsID follow InvoiceSetId in the
            ' type's order, not their position in any other invoice-related view.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDLInvoices", _
"
    SELECT VALUE -- Constructing tblDLInvoices
        [Models.tblDLInvoice](T1.tblDLInvoice_TransID, T1.tblDLInvoice_TransDate, T1.tblDLInvoice_TransValue, T1.tblDLInvoice_DueDate, T1.tblDLInvoice_PrintRequired, T1.tblDLInvoice_OrderNo, T1.tblDLInvoice_Status, T1.tblDLInvoice_InvoiceHeading, T1.tblDLInvoice_FootNotes, T1.tblDLInvoice_RequiresFinanceSync, T1.tblDLInvoice_BillingPeriod, T1.tblDLInvoice_Debtor, T1.tblDLInvoice_InvoiceSetId, T1.tblDLInvoice_TransNo, T1.tblDLInvoice_SummonsID, T1.tblDLInvoice_ChasePaymentDate)
    FROM (
        SELECT 
            T.TransID AS tblDLInvoice_TransID, 
            T.TransDate AS tblDLInvoice_TransDate, 
            T.TransValue AS tblDLInvoice_TransValue, 
            T.DueDate AS tblDLInvoice_DueDate, 
            T.PrintRequired AS tblDLInvoice_PrintRequired, 
            T.OrderNo AS tblDLInvoice_OrderNo, 
            T.Status AS tblDLInvoice_Status, 
            T.InvoiceHeading AS tblDLInvoice_InvoiceHeading, 
            T.FootNotes AS tblDLInvoice_FootNotes, 
            T.RequiresFinanceSync AS tblDLInvoice_RequiresFinanceSync, 
            T.BillingPeriod AS tblDLInvoice_BillingPeriod, 
            T.Debtor AS tblDLInvoice_Debtor, 
            T.InvoiceSetId AS tblDLInvoice_InvoiceSetId, 
            T.TransNo AS tblDLInvoice_TransNo, 
            T.SummonsID AS tblDLInvoice_SummonsID, 
            T.ChasePaymentDate AS tblDLInvoice_ChasePaymentDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblDLInvoice AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' DocumentID is also a column of tblDocumentVersion and tblEventRelatedDocument. This view
        ''' reads only tblDocument and builds no link to those tables.
        ''' </summary>
        Private Function GetView290() As KeyValuePair(Of String, String)
            ' The constructor takes six arguments against seven inner columns, the seventh being
            ' _from0. Path is the sixth and final argument.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDocuments", _
"
    SELECT VALUE -- Constructing tblDocuments
        [Models.tblDocument](T1.tblDocument_DocumentID, T1.tblDocument_DocumentName, T1.tblDocument_DocumentVariation, T1.tblDocument_DateCreated, T1.tblDocument_DocumentType, T1.tblDocument_Path)
    FROM (
        SELECT 
            T.DocumentID AS tblDocument_DocumentID, 
            T.DocumentName AS tblDocument_DocumentName, 
            T.DocumentVariation AS tblDocument_DocumentVariation, 
            T.DateCreated AS tblDocument_DateCreated, 
            T.DocumentType AS tblDocument_DocumentType, 
            T.Path AS tblDocument_Path, 
            True AS _from0
        FROM ModelsStoreContainer.tblDocument AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The column DocumentVersion has the same name as the type's stem, so its alias reads
        ''' tblDocumentVersion_DocumentVersion. In every alias the prefix names the type and the
        ''' suffix names the column.
        ''' </summary>
        Private Function GetView291() As KeyValuePair(Of String, String)
            ' Every row read through this set carries DocumentImage, because the view selects
            ' every column of tblDocumentVersion into the entity.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblDocumentVersions", _
"
    SELECT VALUE -- Constructing tblDocumentVersions
        [Models.tblDocumentVersion](T1.tblDocumentVersion_DocumentVersionID, T1.tblDocumentVersion_DocumentID, T1.tblDocumentVersion_DocumentVersion, T1.tblDocumentVersion_VersionCreated, T1.tblDocumentVersion_DocumentImage)
    FROM (
        SELECT 
            T.DocumentVersionID AS tblDocumentVersion_DocumentVersionID, 
            T.DocumentID AS tblDocumentVersion_DocumentID, 
            T.DocumentVersion AS tblDocumentVersion_DocumentVersion, 
            T.VersionCreated AS tblDocumentVersion_VersionCreated, 
            T.DocumentImage AS tblDocumentVersion_DocumentImage, 
            True AS _from0
        FROM ModelsStoreContainer.tblDocumentVersion AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' EthnicGroup is both the table's stem and its first column, so the first argument reads
        ''' tblEthnicGroup_EthnicGroup.
        ''' </summary>
        Private Function GetView292() As KeyValuePair(Of String, String)
            ' This view has five arguments. Archive comes fourth and Position last, so a column
            ' added after Position becomes argument six.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEthnicGroups", _
"
    SELECT VALUE -- Constructing tblEthnicGroups
        [Models.tblEthnicGroup](T1.tblEthnicGroup_EthnicGroup, T1.tblEthnicGroup_EthnicGroupDsc, T1.tblEthnicGroup_EMSCodes, T1.tblEthnicGroup_Archive, T1.tblEthnicGroup_Position)
    FROM (
        SELECT 
            T.EthnicGroup AS tblEthnicGroup_EthnicGroup, 
            T.EthnicGroupDsc AS tblEthnicGroup_EthnicGroupDsc, 
            T.EMSCodes AS tblEthnicGroup_EMSCodes, 
            T.Archive AS tblEthnicGroup_Archive, 
            T.Position AS tblEthnicGroup_Position, 
            True AS _from0
        FROM ModelsStoreContainer.tblEthnicGroup AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The set key ends in Categories, while the type and table end in Category. The key is
        ''' written out in full, not derived from the type name, so rename it by hand if the set is
        ''' renamed.
        ''' </summary>
        Private Function GetView293() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventCategories", _
"
    SELECT VALUE -- Constructing tblEventCategories
        [Models.tblEventCategory](T1.tblEventCategory_EventCategory, T1.tblEventCategory_EventCategoryDsc, T1.tblEventCategory_Archive)
    FROM (
        SELECT 
            T.EventCategory AS tblEventCategory_EventCategory, 
            T.EventCategoryDsc AS tblEventCategory_EventCategoryDsc, 
            T.Archive AS tblEventCategory_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventCategory AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' EventID and EventCategory arrive as plain column values. The view does no join against
        ''' any other table, so a value here with no matching row elsewhere still yields an entity.
        ''' </summary>
        Private Function GetView294() As KeyValuePair(Of String, String)
            ' The first column, EventCategoryRelationship, shares its name with the table's stem,
            ' which doubles the word in its alias and argument.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventCategoryRelationships", _
"
    SELECT VALUE -- Constructing tblEventCategoryRelationships
        [Models.tblEventCategoryRelationship](T1.tblEventCategoryRelationship_EventCategoryRelationship, T1.tblEventCategoryRelationship_EventID, T1.tblEventCategoryRelationship_EventCategory)
    FROM (
        SELECT 
            T.EventCategoryRelationship AS tblEventCategoryRelationship_EventCategoryRelationship, 
            T.EventID AS tblEventCategoryRelationship_EventID, 
            T.EventCategory AS tblEventCategoryRelationship_EventCategory, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventCategoryRelationship AS T
    ) AS T1")
            Return result
        End Function

        Private Function GetView295() As KeyValuePair(Of String, String)
            ' Unlike the neighbouring lookup views, Archive comes before EventInterestSourceDsc
            ' here. Reordering this to match the others would no longer match this type's
            ' properties.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventInterestSources", _
"
    SELECT VALUE -- Constructing tblEventInterestSources
        [Models.tblEventInterestSource](T1.tblEventInterestSource_EventInterestSource, T1.tblEventInterestSource_Archive, T1.tblEventInterestSource_EventInterestSourceDsc)
    FROM (
        SELECT 
            T.EventInterestSource AS tblEventInterestSource_EventInterestSource, 
            T.Archive AS tblEventInterestSource_Archive, 
            T.EventInterestSourceDsc AS tblEventInterestSource_EventInterestSourceDsc, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventInterestSource AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' tblEventLevel uses the common lookup order of code, description, then Archive.
        ''' tblEventCategories, tblEventPeriods, tblEventTypes and tblExamBoards use the same
        ''' three-argument order; tblEventInterestSources does not.
        ''' </summary>
        Private Function GetView296() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventLevels", _
"
    SELECT VALUE -- Constructing tblEventLevels
        [Models.tblEventLevel](T1.tblEventLevel_EventLevel, T1.tblEventLevel_EventLevelDsc, T1.tblEventLevel_Archive)
    FROM (
        SELECT 
            T.EventLevel AS tblEventLevel_EventLevel, 
            T.EventLevelDsc AS tblEventLevel_EventLevelDsc, 
            T.Archive AS tblEventLevel_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventLevel AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The same three-column lookup layout. The key column EventPeriod is the table's stem,
        ''' which gives the doubled alias tblEventPeriod_EventPeriod.
        ''' </summary>
        Private Function GetView297() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventPeriods", _
"
    SELECT VALUE -- Constructing tblEventPeriods
        [Models.tblEventPeriod](T1.tblEventPeriod_EventPeriod, T1.tblEventPeriod_EventPeriodDsc, T1.tblEventPeriod_Archive)
    FROM (
        SELECT 
            T.EventPeriod AS tblEventPeriod_EventPeriod, 
            T.EventPeriodDsc AS tblEventPeriod_EventPeriodDsc, 
            T.Archive AS tblEventPeriod_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventPeriod AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Like tblEventCategoryRelationships, this view reads a three-column link table. EventID
        ''' and DocumentID are passed on as values and are not checked against any other table here.
        ''' </summary>
        Private Function GetView298() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventRelatedDocuments", _
"
    SELECT VALUE -- Constructing tblEventRelatedDocuments
        [Models.tblEventRelatedDocument](T1.tblEventRelatedDocument_EventRelatedDocument, T1.tblEventRelatedDocument_EventID, T1.tblEventRelatedDocument_DocumentID)
    FROM (
        SELECT 
            T.EventRelatedDocument AS tblEventRelatedDocument_EventRelatedDocument, 
            T.EventID AS tblEventRelatedDocument_EventID, 
            T.DocumentID AS tblEventRelatedDocument_DocumentID, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventRelatedDocument AS T
    ) AS T1")
            Return result
        End Function

        Private Function GetView299() As KeyValuePair(Of String, String)
            ' Archive sits between the four narrative arguments and the four image arguments, 11
            ' arguments in all. A new column goes where its property sits in the type, not next to
            ' the columns with similar names.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventSections", _
"
    SELECT VALUE -- Constructing tblEventSections
        [Models.tblEventSection](T1.tblEventSection_EventSection, T1.tblEventSection_EventSectionDsc, T1.tblEventSection_EventSectionNarrative1, T1.tblEventSection_EventSectionNarrative2, T1.tblEventSection_EventSectionNarrative3, T1.tblEventSection_EventSectionNarrative4, T1.tblEventSection_Archive, T1.tblEventSection_EventSectionImage1, T1.tblEventSection_EventSectionImage2, T1.tblEventSection_EventSectionImage3, T1.tblEventSection_EventSectionImage4)
    FROM (
        SELECT 
            T.EventSection AS tblEventSection_EventSection, 
            T.EventSectionDsc AS tblEventSection_EventSectionDsc, 
            T.EventSectionNarrative1 AS tblEventSection_EventSectionNarrative1, 
            T.EventSectionNarrative2 AS tblEventSection_EventSectionNarrative2, 
            T.EventSectionNarrative3 AS tblEventSection_EventSectionNarrative3, 
            T.EventSectionNarrative4 AS tblEventSection_EventSectionNarrative4, 
            T.Archive AS tblEventSection_Archive, 
            T.EventSectionImage1 AS tblEventSection_EventSectionImage1, 
            T.EventSectionImage2 AS tblEventSection_EventSectionImage2, 
            T.EventSectionImage3 AS tblEventSection_EventSectionImage3, 
            T.EventSectionImage4 AS tblEventSection_EventSectionImage4, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventSection AS T
    ) AS T1")
            ' Narrative1 to Narrative4 and Image1 to Image4 are eight separate columns, each with
            ' its own alias and constructor position. The query does not group them, so a fifth
            ' narrative or image needs its own column, alias and argument.
            Return result
        End Function

        ''' <summary>
        ''' A three-argument lookup in code, description, Archive order, with 4 inner columns once
        ''' _from0 is counted.
        ''' </summary>
        Private Function GetView300() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("Entities.tblEventTypes", _
"
    SELECT VALUE -- Constructing tblEventTypes
        [Models.tblEventType](T1.tblEventType_EventType, T1.tblEventType_EventTypeDsc, T1.tblEventType_Archive)
    FROM (
        SELECT 
            T.EventType AS tblEventType_EventType, 
            T.EventTypeDsc AS tblEventType_EventTypeDsc, 
            T.Archive AS tblEventType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventType AS T
    ) AS T1")
            Return result
        End Function

        Private Function GetView301() As KeyValuePair(Of String, String)
            ' The constructor takes 17 arguments in the type's property order. PupilID, ExamBoard
            ' and TeacherID come last and must stay there unless the type's own order changes.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblExams", _
"
    SELECT VALUE -- Constructing tblExams
        [Models.tblExam](T1.tblExam_ExamID, T1.tblExam_ExamCode, T1.tblExam_Grade, T1.tblExam_RetakeNo, T1.tblExam_ExamFee, T1.tblExam_AccompanistFee, T1.tblExam_VenueFee, T1.tblExam_DateOfExam, T1.tblExam_TimeOfExam, T1.tblExam_Length, T1.tblExam_Notes, T1.tblExam_Accepted, T1.tblExam_LevelAchieved, T1.tblExam_LastLetter, T1.tblExam_PupilID, T1.tblExam_ExamBoard, T1.tblExam_TeacherID)
    FROM (
        SELECT 
            T.ExamID AS tblExam_ExamID, 
            T.ExamCode AS tblExam_ExamCode, 
            T.Grade AS tblExam_Grade, 
            T.RetakeNo AS tblExam_RetakeNo, 
            T.ExamFee AS tblExam_ExamFee, 
            T.AccompanistFee AS tblExam_AccompanistFee, 
            T.VenueFee AS tblExam_VenueFee, 
            T.DateOfExam AS tblExam_DateOfExam, 
            T.TimeOfExam AS tblExam_TimeOfExam, 
            T.Length AS tblExam_Length, 
            T.Notes AS tblExam_Notes, 
            T.Accepted AS tblExam_Accepted, 
            T.LevelAchieved AS tblExam_LevelAchieved, 
            T.LastLetter AS tblExam_LastLetter, 
            T.PupilID AS tblExam_PupilID, 
            T.ExamBoard AS tblExam_ExamBoard, 
            T.TeacherID AS tblExam_TeacherID, 
            True AS _from0
        FROM ModelsStoreContainer.tblExam AS T
    ) AS T1")
            ' The query passes fees, dates, times and Length as raw column values. Any conversion
            ' or validation belongs to the type's properties, not to this view text.
            Return result
        End Function

        ''' <summary>
        ''' ExamBoard is the first column here and also the 16th argument of tblExam. The two views
        ''' share the name, but neither joins the other, so each set loads its own table.
        ''' </summary>
        Private Function GetView302() As KeyValuePair(Of String, String)
            ' The key tblExamBoards, the type Models.tblExamBoard and the table tblExamBoard
            ' follow the same plural and singular pattern as the other lookup views.
            Dim result As New KeyValuePair(Of String, String)("Entities.tblExamBoards", _
"
    SELECT VALUE -- Constructing tblExamBoards
        [Models.tblExamBoard](T1.tblExamBoard_ExamBoard, T1.tblExamBoard_ExamBoardName, T1.tblExamBoard_Archive)
    FROM (
        SELECT 
            T.ExamBoard AS tblExamBoard_ExamBoard, 
            T.ExamBoardName AS tblExamBoard_ExamBoardName, 
            T.Archive AS tblExamBoard_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblExamBoard AS T
    ) AS T1")
            Return result
        End Function

    End Class

End Namespace
