' Supplies a fixed Entity SQL mapping view for each of thirteen entity sets in the Entities
' container, derived from System.Data.Mapping.EntityViewContainer. Every method pairs a set name
' with a query that reads one table of ModelsStoreContainer, with no join, filter or ordering. The
' inner SELECT renames each column with the entity type name as a prefix, and the outer SELECT
' VALUE passes those aliases positionally into the matching Models type constructor. The methods
' are private and share no state, and none calls another, so they can run in any order. Three of
' them build their text through a StringBuilder, but the stored string equals the literal.
Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Returns a pair whose key names the entity set in the Entities container and whose value is
    ''' the Entity SQL query that builds each entity from one store row. The key text must match the
    ''' set name exactly.
    ''' </summary>
    Private Function GetView325() As KeyValuePair(Of String, String)
        ' Arguments to the Models.tblJournalLine constructor are positional. Their order must
        ' follow the property order of that entity type, not the column order of the table.
        ' Swapping two arguments of the same type would load values into the wrong properties
        ' without any error.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblJournalLines", "
    SELECT VALUE -- Constructing tblJournalLines
        [Models.tblJournalLine](T1.tblJournalLine_TransID, T1.tblJournalLine_TransLineNo, T1.tblJournalLine_TransDate, T1.tblJournalLine_BillingPeriod, T1.tblJournalLine_TransValue, T1.tblJournalLine_Narrative, T1.tblJournalLine_Department, T1.tblJournalLine_CreditReason, T1.tblJournalLine_TransLineID, T1.tblJournalLine_LedgerCodeId, T1.tblJournalLine_AccountType, T1.tblJournalLine_AccountNo, T1.tblJournalLine_InvoiceSetID)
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
        FROM ModelsStoreContainer.tblJournalLine AS T
    ) AS T1")
        ' The pair is returned without being stored anywhere in the class, so each call builds a
        ' fresh key and query string. As a trace, a row with TransID 10 and TransLineNo 2 goes
        ' from T.TransID to the alias tblJournalLine_TransID and into the first constructor
        ' argument, and TransLineNo goes into the second.
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblLeaveReasons view. Each inner alias is the entity type name, an underscore and
    ''' the column name, so LeaveReason becomes tblLeaveReason_LeaveReason. The outer SELECT VALUE
    ''' passes those aliases in order as the three constructor arguments. Renaming a store column
    ''' means changing the inner T reference, and the outer reference too if the alias changes.
    ''' </summary>
    Private Function GetView326() As KeyValuePair(Of String, String)
        ' The query has no WHERE clause, so every stored reason, including those flagged Archive,
        ' becomes an entity. Any filtering on Archive is left to the queries run against this set.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblLeaveReasons", "
    SELECT VALUE -- Constructing tblLeaveReasons
        [Models.tblLeaveReason](T1.tblLeaveReason_LeaveReason, T1.tblLeaveReason_LeaveReasonDsc, T1.tblLeaveReason_Archive)
    FROM (
        SELECT 
            T.LeaveReason AS tblLeaveReason_LeaveReason, 
            T.LeaveReasonDsc AS tblLeaveReason_LeaveReasonDsc, 
            T.Archive AS tblLeaveReason_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblLeaveReason AS T
    ) AS T1")
        ' The literal begins with a newline and indentation, which Entity SQL treats as
        ' whitespace, so the leading layout has no effect on the parsed query.
        Return result
    End Function

    ''' <summary>
    ''' Maps tblLedgerCodes from six columns with LedgerCodeId first. Journal lines in GetView325
    ''' also carry a LedgerCodeId, but neither view joins to the other, so no link between a journal
    ''' line and its ledger code is formed in these queries.
    ''' </summary>
    Private Function GetView327() As KeyValuePair(Of String, String)
        ' Ledger codes flagged Archive are still returned. RequiresFinanceSync and
        ' ExternalSyncCode are passed through unchanged, with no defaulting when they are empty.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblLedgerCodes", "
    SELECT VALUE -- Constructing tblLedgerCodes
        [Models.tblLedgerCode](T1.tblLedgerCode_LedgerCodeId, T1.tblLedgerCode_LedgerCodeDsc, T1.tblLedgerCode_LedgerCodeShortDsc, T1.tblLedgerCode_RequiresFinanceSync, T1.tblLedgerCode_ExternalSyncCode, T1.tblLedgerCode_Archive)
    FROM (
        SELECT 
            T.LedgerCodeId AS tblLedgerCode_LedgerCodeId, 
            T.LedgerCodeDsc AS tblLedgerCode_LedgerCodeDsc, 
            T.LedgerCodeShortDsc AS tblLedgerCode_LedgerCodeShortDsc, 
            T.RequiresFinanceSync AS tblLedgerCode_RequiresFinanceSync, 
            T.ExternalSyncCode AS tblLedgerCode_ExternalSyncCode, 
            T.Archive AS tblLedgerCode_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblLedgerCode AS T
    ) AS T1")
        ' The text after -- on the SELECT VALUE line is an Entity SQL comment that runs to the end
        ' of that line. The constructor call must therefore stay on the following line, because
        ' moving it up onto the comment line would comment it out and leave SELECT VALUE with no
        ' expression.
        Return result
    End Function

    ''' <summary>
    ''' Every inner alias uses the type name as its prefix, so ProspectusID becomes
    ''' tblLiveProspectu_ProspectusID. The outer and inner aliases must be spelled the same, because
    ''' a mismatch leaves the outer query naming a column the inner query never produced.
    ''' </summary>
    Private Function GetView328() As KeyValuePair(Of String, String)
        ' The entity type here is tblLiveProspectu, while the set and store table are
        ' tblLiveProspectus. The bracketed type name must match the model type exactly as written,
        ' so it cannot be made to match the set name.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblLiveProspectus", "
    SELECT VALUE -- Constructing tblLiveProspectus
        [Models.tblLiveProspectu](T1.tblLiveProspectu_ProspectusID, T1.tblLiveProspectu_ProspectusDsc, T1.tblLiveProspectu_Archive)
    FROM (
        SELECT 
            T.ProspectusID AS tblLiveProspectu_ProspectusID, 
            T.ProspectusDsc AS tblLiveProspectu_ProspectusDsc, 
            T.Archive AS tblLiveProspectu_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblLiveProspectus AS T
    ) AS T1")
        ' Only three values reach the constructor: the identifier, the description and Archive, in
        ' that order. A row holding 5, Spring and False therefore yields an entity with those
        ' values in the same three positions.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblLiveProspectusActivities with eleven constructor arguments. ProspectusID is copied
    ''' as a plain column, so any link to the tblLiveProspectus rows of GetView328 rests on matching
    ''' values and is neither checked nor joined here.
    ''' </summary>
    Private Function GetView329() As KeyValuePair(Of String, String)
        ' ActivityRate1 to ActivityRate4 map one to one onto the same-named properties, and no
        ' rate is chosen or derived here. Rows with Active or HireAvailable false are still
        ' mapped.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblLiveProspectusActivities", "
    SELECT VALUE -- Constructing tblLiveProspectusActivities
        [Models.tblLiveProspectusActivity](T1.tblLiveProspectusActivity_ProspectusActivityID, T1.tblLiveProspectusActivity_ProspectusID, T1.tblLiveProspectusActivity_Activity, T1.tblLiveProspectusActivity_BillingType, T1.tblLiveProspectusActivity_ActivityRate1, T1.tblLiveProspectusActivity_ActivityRate2, T1.tblLiveProspectusActivity_ActivityRate3, T1.tblLiveProspectusActivity_ActivityRate4, T1.tblLiveProspectusActivity_Subject, T1.tblLiveProspectusActivity_Active, T1.tblLiveProspectusActivity_HireAvailable)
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
        FROM ModelsStoreContainer.tblLiveProspectusActivity AS T
    ) AS T1")
        ' The rate columns take the fifth to eighth positions, from ActivityRate1 to ActivityRate4
        ' in ascending order. Reordering them in either the SELECT list or the constructor list
        ' would swap rates without an error wherever the swapped values share a type.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblMedias from five columns in the order MediaID, Length, Status, MediaName and
    ''' MediaType. That order is neither alphabetical nor grouped by meaning, so any added column
    ''' must follow the model type's property order rather than a guessed pattern.
    ''' </summary>
    Private Function GetView330() As KeyValuePair(Of String, String)
        ' The set is named tblMedias and the store table tblMedia. Length and Status are copied
        ' exactly as held in the table.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblMedias", "
    SELECT VALUE -- Constructing tblMedias
        [Models.tblMedia](T1.tblMedia_MediaID, T1.tblMedia_Length, T1.tblMedia_Status, T1.tblMedia_MediaName, T1.tblMedia_MediaType)
    FROM (
        SELECT 
            T.MediaID AS tblMedia_MediaID, 
            T.Length AS tblMedia_Length, 
            T.Status AS tblMedia_Status, 
            T.MediaName AS tblMedia_MediaName, 
            T.MediaType AS tblMedia_MediaType, 
            True AS _from0
        FROM ModelsStoreContainer.tblMedia AS T
    ) AS T1")
        ' MediaType is copied as a raw column with no join to the tblMediaType table read by
        ' GetView331. A media row is therefore returned whether or not a lookup row with the same
        ' value exists.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblMediaTypes with two constructor arguments, the MediaType value first and its
    ''' description second.
    ''' </summary>
    Private Function GetView331() As KeyValuePair(Of String, String)
        ' This is a two-column lookup with no filter, so every stored media type is returned.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblMediaTypes", "
    SELECT VALUE -- Constructing tblMediaTypes
        [Models.tblMediaType](T1.tblMediaType_MediaType, T1.tblMediaType_MediaTypeDsc)
    FROM (
        SELECT 
            T.MediaType AS tblMediaType_MediaType, 
            T.MediaTypeDsc AS tblMediaType_MediaTypeDsc, 
            True AS _from0
        FROM ModelsStoreContainer.tblMediaType AS T
    ) AS T1")
        ' Like every view here, the query has no ORDER BY, so the view does not set the order in
        ' which rows are returned.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblOnlineApplications from nineteen columns. The query text passes through a
    ''' StringBuilder and comes back out through ToString, so the pair holds the same text as the
    ''' literal and its key is formed as in the shorter views.
    ''' </summary>
    Private Function GetView332() As KeyValuePair(Of String, String)
        ' 2296 is only the starting capacity for the single Append. If the query text grows past
        ' it, the builder expands, so editing the query never truncates it.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblOnlineApplications", New System.Text.StringBuilder(2296).Append("
    SELECT VALUE -- Constructing tblOnlineApplications
        [Models.tblOnlineApplication](T1.tblOnlineApplication_OnlineApplicationID, T1.tblOnlineApplication_ApplicationDateTime, T1.tblOnlineApplication_Status, T1.tblOnlineApplication_ZendevioContactID, T1.tblOnlineApplication_DebtorTitle, T1.tblOnlineApplication_DebtorFirstName, T1.tblOnlineApplication_DebtorLastName, T1.tblOnlineApplication_DebtorAddressLine1, T1.tblOnlineApplication_DebtorAddressLine2, T1.tblOnlineApplication_DebtorTown, T1.tblOnlineApplication_DebtorCounty, T1.tblOnlineApplication_DebtorPostCode, T1.tblOnlineApplication_DebtorEmail, T1.tblOnlineApplication_DDEnabled, T1.tblOnlineApplication_DDSortCode, T1.tblOnlineApplication_DDAccountNo, T1.tblOnlineApplication_DDAccountName, T1.tblOnlineApplication_DebtorLandline, T1.tblOnlineApplication_DebtorMobile)
    FROM (
        SELECT 
            T.OnlineApplicationID AS tblOnlineApplication_OnlineApplicationID, 
            T.ApplicationDateTime AS tblOnlineApplication_ApplicationDateTime, 
            T.Status AS tblOnlineApplication_Status, 
            T.ZendevioContactID AS tblOnlineApplication_ZendevioContactID, 
            T.DebtorTitle AS tblOnlineApplication_DebtorTitle, 
            T.DebtorFirstName AS tblOnlineApplication_DebtorFirstName, 
            T.DebtorLastName AS tblOnlineApplication_DebtorLastName, 
            T.DebtorAddressLine1 AS tblOnlineApplication_DebtorAddressLine1, 
            T.DebtorAddressLine2 AS tblOnlineApplication_DebtorAddressLine2, 
            T.DebtorTown AS tblOnlineApplication_DebtorTown, 
            T.DebtorCounty AS tblOnlineApplication_DebtorCounty, 
            T.DebtorPostCode AS tblOnlineApplication_DebtorPostCode, 
            T.DebtorEmail AS tblOnlineApplication_DebtorEmail, 
            T.DDEnabled AS tblOnlineApplication_DDEnabled, 
            T.DDSortCode AS tblOnlineApplication_DDSortCode, 
            T.DDAccountNo AS tblOnlineApplication_DDAccountNo, 
            T.DDAccountName AS tblOnlineApplication_DDAccountName, 
            T.DebtorLandline AS tblOnlineApplication_DebtorLandline, 
            T.DebtorMobile AS tblOnlineApplication_DebtorMobile, 
            True AS _from0
        FROM ModelsStoreContainer.tblOnlineApplication AS T
    ) AS T1").ToString())
        ' ToString is called once, right after the single Append. The builder is not stored, so it
        ' serves only to produce this one string.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblOnlineTuitions from thirty-one columns. TransID also appears on journal lines in
    ''' GetView325, but this view reads only tblOnlineTuition, so no link between a tuition and
    ''' journal lines is formed here.
    ''' </summary>
    Private Function GetView333() As KeyValuePair(Of String, String)
        ' 2984 is a starting capacity, as with the other StringBuilder views. Longer text still
        ' builds in full.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblOnlineTuitions", New System.Text.StringBuilder(2984).Append("
    SELECT VALUE -- Constructing tblOnlineTuitions
        [Models.tblOnlineTuition](T1.tblOnlineTuition_OnlineTuitionID, T1.tblOnlineTuition_PaymentAuthorisation, T1.tblOnlineTuition_TransID, T1.tblOnlineTuition_Consent1, T1.tblOnlineTuition_Consent2, T1.tblOnlineTuition_Consent3, T1.tblOnlineTuition_Consent4, T1.tblOnlineTuition_Debtor, T1.tblOnlineTuition_PaymentID, T1.tblOnlineTuition_Status, T1.tblOnlineTuition_BillingType, T1.tblOnlineTuition_Remission, T1.tblOnlineTuition_PayByDD, T1.tblOnlineTuition_DDFormRequired, T1.tblOnlineTuition_DDFormPostedDate, T1.tblOnlineTuition_Title, T1.tblOnlineTuition_FirstName, T1.tblOnlineTuition_LastName, T1.tblOnlineTuition_Email, T1.tblOnlineTuition_LandLine1, T1.tblOnlineTuition_Mobile1, T1.tblOnlineTuition_AddressLine1, T1.tblOnlineTuition_AddressLine2, T1.tblOnlineTuition_Town, T1.tblOnlineTuition_County, T1.tblOnlineTuition_PostCode, T1.tblOnlineTuition_Country, T1.tblOnlineTuition_DDSortCode, T1.tblOnlineTuition_DDAccountNo, T1.tblOnlineTuition_DDAccountName, T1.tblOnlineTuition_ApplicationDate)
    FROM (
        SELECT 
            T.OnlineTuitionID AS tblOnlineTuition_OnlineTuitionID, 
            T.PaymentAuthorisation AS tblOnlineTuition_PaymentAuthorisation, 
            T.TransID AS tblOnlineTuition_TransID, 
            T.Consent1 AS tblOnlineTuition_Consent1, 
            T.Consent2 AS tblOnlineTuition_Consent2, 
            T.Consent3 AS tblOnlineTuition_Consent3, 
            T.Consent4 AS tblOnlineTuition_Consent4, 
            T.Debtor AS tblOnlineTuition_Debtor, 
            T.PaymentID AS tblOnlineTuition_PaymentID, 
            T.Status AS tblOnlineTuition_Status, 
            T.BillingType AS tblOnlineTuition_BillingType, 
            T.Remission AS tblOnlineTuition_Remission, 
            T.PayByDD AS tblOnlineTuition_PayByDD, 
            T.DDFormRequired AS tblOnlineTuition_DDFormRequired, 
            T.DDFormPostedDate AS tblOnlineTuition_DDFormPostedDate, 
            T.Title AS tblOnlineTuition_Title, 
            T.FirstName AS tblOnlineTuition_FirstName, 
            T.LastName AS tblOnlineTuition_LastName, 
            T.Email AS tblOnlineTuition_Email, 
            T.LandLine1 AS tblOnlineTuition_LandLine1, 
            T.Mobile1 AS tblOnlineTuition_Mobile1, 
            T.AddressLine1 AS tblOnlineTuition_AddressLine1, 
            T.AddressLine2 AS tblOnlineTuition_AddressLine2, 
            T.Town AS tblOnlineTuition_Town, 
            T.County AS tblOnlineTuition_County, 
            T.PostCode AS tblOnlineTuition_PostCode, 
            T.Country AS tblOnlineTuition_Country, 
            T.DDSortCode AS tblOnlineTuition_DDSortCode, 
            T.DDAccountNo AS tblOnlineTuition_DDAccountNo, 
            T.DDAccountName AS tblOnlineTuition_DDAccountName, 
            T.ApplicationDate AS tblOnlineTuition_ApplicationDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblOnlineTuition AS T
    ) AS T1").ToString())
        ' Consent1 to Consent4 fill positions four to seven, straight after TransID, as four
        ' separate values. Adding a fifth consent would need a new column, alias and argument,
        ' each placed in matching positions.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblOnlineTuitionLines, the widest view in this class. OnlineTuitionID is the second
    ''' argument and is copied without a join to the tblOnlineTuition table read by GetView333, so a
    ''' line is returned even when no tuition row carries the same ID.
    ''' </summary>
    Private Function GetView334() As KeyValuePair(Of String, String)
        ' The 36 positional arguments must match Models.tblOnlineTuitionLine property order.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblOnlineTuitionLines", New System.Text.StringBuilder(3907).Append("
    SELECT VALUE -- Constructing tblOnlineTuitionLines
        [Models.tblOnlineTuitionLine](T1.tblOnlineTuitionLine_OnlineTuitionLineID, T1.tblOnlineTuitionLine_OnlineTuitionID, T1.tblOnlineTuitionLine_ActivityPlan, T1.tblOnlineTuitionLine_PupilID, T1.tblOnlineTuitionLine_SchoolClass, T1.tblOnlineTuitionLine_ContactID, T1.tblOnlineTuitionLine_Activity, T1.tblOnlineTuitionLine_ActivityRate, T1.tblOnlineTuitionLine_TeacherID, T1.tblOnlineTuitionLine_StartDate, T1.tblOnlineTuitionLine_Notes, T1.tblOnlineTuitionLine_ResourceHireRequired, T1.tblOnlineTuitionLine_ResourceGroup, T1.tblOnlineTuitionLine_TransLineNo, T1.tblOnlineTuitionLine_Cost, T1.tblOnlineTuitionLine_RemissionAmt, T1.tblOnlineTuitionLine_Prospectus, T1.tblOnlineTuitionLine_Adult, T1.tblOnlineTuitionLine_Funding, T1.tblOnlineTuitionLine_EthnicGroup, T1.tblOnlineTuitionLine_EmergencyContactNo, T1.tblOnlineTuitionLine_Gender, T1.tblOnlineTuitionLine_FirstName, T1.tblOnlineTuitionLine_LastName, T1.tblOnlineTuitionLine_DOB, T1.tblOnlineTuitionLine_ParentTitle, T1.tblOnlineTuitionLine_ParentFirstName, T1.tblOnlineTuitionLine_ParentLastName, T1.tblOnlineTuitionLine_ParentEmail, T1.tblOnlineTuitionLine_ParentLandLine1, T1.tblOnlineTuitionLine_ParentMobile1, T1.tblOnlineTuitionLine_PupilAddressLine1, T1.tblOnlineTuitionLine_PupilAddressLine2, T1.tblOnlineTuitionLine_PupilTown, T1.tblOnlineTuitionLine_PupilCounty, T1.tblOnlineTuitionLine_PupilPostCode)
    FROM (
        SELECT 
            T.OnlineTuitionLineID AS tblOnlineTuitionLine_OnlineTuitionLineID, 
            T.OnlineTuitionID AS tblOnlineTuitionLine_OnlineTuitionID, 
            T.ActivityPlan AS tblOnlineTuitionLine_ActivityPlan, 
            T.PupilID AS tblOnlineTuitionLine_PupilID, 
            T.SchoolClass AS tblOnlineTuitionLine_SchoolClass, 
            T.ContactID AS tblOnlineTuitionLine_ContactID, 
            T.Activity AS tblOnlineTuitionLine_Activity, 
            T.ActivityRate AS tblOnlineTuitionLine_ActivityRate, 
            T.TeacherID AS tblOnlineTuitionLine_TeacherID, 
            T.StartDate AS tblOnlineTuitionLine_StartDate, 
            T.Notes AS tblOnlineTuitionLine_Notes, 
            T.ResourceHireRequired AS tblOnlineTuitionLine_ResourceHireRequired, 
            T.ResourceGroup AS tblOnlineTuitionLine_ResourceGroup, 
            T.TransLineNo AS tblOnlineTuitionLine_TransLineNo, 
            T.Cost AS tblOnlineTuitionLine_Cost, 
            T.RemissionAmt AS tblOnlineTuitionLine_RemissionAmt, 
            T.Prospectus AS tblOnlineTuitionLine_Prospectus, 
            T.Adult AS tblOnlineTuitionLine_Adult, 
            T.Funding AS tblOnlineTuitionLine_Funding, 
            T.EthnicGroup AS tblOnlineTuitionLine_EthnicGroup, 
            T.EmergencyContactNo AS tblOnlineTuitionLine_EmergencyContactNo, 
            T.Gender AS tblOnlineTuitionLine_Gender, 
            T.FirstName AS tblOnlineTuitionLine_FirstName, 
            T.LastName AS tblOnlineTuitionLine_LastName, 
            T.DOB AS tblOnlineTuitionLine_DOB, 
            T.ParentTitle AS tblOnlineTuitionLine_ParentTitle, 
            T.ParentFirstName AS tblOnlineTuitionLine_ParentFirstName, 
            T.ParentLastName AS tblOnlineTuitionLine_ParentLastName, 
            T.ParentEmail AS tblOnlineTuitionLine_ParentEmail, 
            T.ParentLandLine1 AS tblOnlineTuitionLine_ParentLandLine1, 
            T.ParentMobile1 AS tblOnlineTuitionLine_ParentMobile1, 
            T.PupilAddressLine1 AS tblOnlineTuitionLine_PupilAddressLine1, 
            T.PupilAddressLine2 AS tblOnlineTuitionLine_PupilAddressLine2, 
            T.PupilTown AS tblOnlineTuitionLine_PupilTown, 
            T.PupilCounty AS tblOnlineTuitionLine_PupilCounty, 
            T.PupilPostCode AS tblOnlineTuitionLine_PupilPostCode, 
            True AS _from0
        FROM ModelsStoreContainer.tblOnlineTuitionLine AS T
    ) AS T1").ToString())
        ' Cost and RemissionAmt are passed separately, in positions fifteen and sixteen, and no
        ' net amount is computed. A line costing 50.00 with 10.00 remission yields both values
        ' unchanged, and the view never produces the 40.00 difference.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblOpportunities from fifteen columns, with Opportunity as the first argument.
    ''' CreateDate, ExpectedCloseDate and CloseDate are passed as three independent values, so this
    ''' query enforces no ordering between them, such as CloseDate falling after CreateDate.
    ''' </summary>
    Private Function GetView335() As KeyValuePair(Of String, String)
        ' Opportunities flagged Archive are included. DiscountPercentage is copied as stored, with
        ' no range check in the view.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblOpportunities", "
    SELECT VALUE -- Constructing tblOpportunities
        [Models.tblOpportunity](T1.tblOpportunity_Opportunity, T1.tblOpportunity_OpportunityDsc, T1.tblOpportunity_AccountID, T1.tblOpportunity_ContactID, T1.tblOpportunity_UserID, T1.tblOpportunity_CreateDate, T1.tblOpportunity_ExpectedCloseDate, T1.tblOpportunity_CloseDate, T1.tblOpportunity_Pipeline, T1.tblOpportunity_Status, T1.tblOpportunity_UserNeed, T1.tblOpportunity_ProposedSolution, T1.tblOpportunity_DiscountPercentage, T1.tblOpportunity_Department, T1.tblOpportunity_Archive)
    FROM (
        SELECT 
            T.Opportunity AS tblOpportunity_Opportunity, 
            T.OpportunityDsc AS tblOpportunity_OpportunityDsc, 
            T.AccountID AS tblOpportunity_AccountID, 
            T.ContactID AS tblOpportunity_ContactID, 
            T.UserID AS tblOpportunity_UserID, 
            T.CreateDate AS tblOpportunity_CreateDate, 
            T.ExpectedCloseDate AS tblOpportunity_ExpectedCloseDate, 
            T.CloseDate AS tblOpportunity_CloseDate, 
            T.Pipeline AS tblOpportunity_Pipeline, 
            T.Status AS tblOpportunity_Status, 
            T.UserNeed AS tblOpportunity_UserNeed, 
            T.ProposedSolution AS tblOpportunity_ProposedSolution, 
            T.DiscountPercentage AS tblOpportunity_DiscountPercentage, 
            T.Department AS tblOpportunity_Department, 
            T.Archive AS tblOpportunity_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblOpportunity AS T
    ) AS T1")
        ' Department is the fourteenth argument and Archive the last. Journal lines in GetView325
        ' also carry a Department column, but the two are not joined or compared here.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblOpportunityLines. The Opportunity column of each line is copied as the second
    ''' argument without a join to the tblOpportunity table read by GetView335, so lines are
    ''' returned whether or not a matching parent row exists.
    ''' </summary>
    Private Function GetView336() As KeyValuePair(Of String, String)
        ' UnitPrice, DiscountPercentage, DiscountValue and Quantity are copied as stored, and the
        ' entity has no total property. A line of 3 at 20.00 with 10% off gives 60.00 less 6.00,
        ' which only callers can work out.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblOpportunityLines", "
    SELECT VALUE -- Constructing tblOpportunityLines
        [Models.tblOpportunityLine](T1.tblOpportunityLine_OpportunityLine, T1.tblOpportunityLine_Opportunity, T1.tblOpportunityLine_Product, T1.tblOpportunityLine_Narrative, T1.tblOpportunityLine_UnitPrice, T1.tblOpportunityLine_DiscountPercentage, T1.tblOpportunityLine_DiscountValue, T1.tblOpportunityLine_Quantity)
    FROM (
        SELECT 
            T.OpportunityLine AS tblOpportunityLine_OpportunityLine, 
            T.Opportunity AS tblOpportunityLine_Opportunity, 
            T.Product AS tblOpportunityLine_Product, 
            T.Narrative AS tblOpportunityLine_Narrative, 
            T.UnitPrice AS tblOpportunityLine_UnitPrice, 
            T.DiscountPercentage AS tblOpportunityLine_DiscountPercentage, 
            T.DiscountValue AS tblOpportunityLine_DiscountValue, 
            T.Quantity AS tblOpportunityLine_Quantity, 
            True AS _from0
        FROM ModelsStoreContainer.tblOpportunityLine AS T
    ) AS T1")
        ' DiscountPercentage and DiscountValue are both passed through, and the view does not
        ' reconcile them. Each column's value reaches the entity as stored, and neither is derived
        ' from the other.
        Return result
    End Function

    ''' <summary>
    ''' Builds tblParameterAccountings from five columns with ID first. The three Exp columns and
    ''' AdminPostingDepartment are copied as stored, so each value comes from the table row alone.
    ''' </summary>
    Private Function GetView337() As KeyValuePair(Of String, String)
        ' No WHERE clause limits this settings table to a single row. If the table holds more than
        ' one row, every row comes back as its own entity.
        Dim result As New KeyValuePair(Of String, String)("Entities.tblParameterAccountings", "
    SELECT VALUE -- Constructing tblParameterAccountings
        [Models.tblParameterAccounting](T1.tblParameterAccounting_ID, T1.tblParameterAccounting_BankChargesExp, T1.tblParameterAccounting_BankInterestPaidExp, T1.tblParameterAccounting_AdminPostingDepartment, T1.tblParameterAccounting_BankInterestReceivedExp)
    FROM (
        SELECT 
            T.ID AS tblParameterAccounting_ID, 
            T.BankChargesExp AS tblParameterAccounting_BankChargesExp, 
            T.BankInterestPaidExp AS tblParameterAccounting_BankInterestPaidExp, 
            T.AdminPostingDepartment AS tblParameterAccounting_AdminPostingDepartment, 
            T.BankInterestReceivedExp AS tblParameterAccounting_BankInterestReceivedExp, 
            True AS _from0
        FROM ModelsStoreContainer.tblParameterAccounting AS T
    ) AS T1")
        ' Like every method in this class, the pair is built anew on each call from constant text,
        ' so repeated calls return equal keys and equal query strings.
        Return result
    End Function

End Class
End Namespace
