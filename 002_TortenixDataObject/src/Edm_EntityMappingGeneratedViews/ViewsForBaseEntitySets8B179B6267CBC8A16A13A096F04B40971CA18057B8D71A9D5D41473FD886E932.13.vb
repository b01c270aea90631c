' Supplies ready-made Entity SQL mapping views for an Entity Framework model through the
' EntityViewContainer base class, so the framework can use them instead of building the views
' itself at run time. Each private GetView method returns a key-value pair. The key names an
' entity set in the Entities container. The value is a query that reads the matching
' ModelsStoreContainer table and builds Models entities from its rows. Every query has the same
' two-level shape: an inner SELECT gives each store column an entity-prefixed alias, and the outer
' SELECT VALUE passes those aliases by position to the entity type's constructor. The methods
' share no state, can be called in any order, and build a fresh pair on every call.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Maps the Entities.tblPayScalePoints set onto ModelsStoreContainer.tblPayScalePoint, one
        ''' entity per store row, with no filter or join. The constructor takes fifteen arguments by
        ''' position, not by name, so their order must match the property order of
        ''' Models.tblPayScalePoint. To rename or add a column, change the inner alias and the outer
        ''' argument list together. Otherwise the constructor receives the wrong value or the query
        ''' fails to resolve an alias.
        ''' </summary>
        Private Function GetView338() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            ' As a worked case, store column PayScale07Amt is aliased as
            ' tblPayScalePoint_PayScale07Amt and is the tenth constructor argument: PayScale,
            ' PayScalePoint and EffectiveDate come first, then PayScale01Amt through
            ' PayScale07Amt. The key string must match the entity set name exactly, because it is
            ' the only thing that pairs this query with its set.
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPayScalePoints", "
    SELECT VALUE -- Constructing tblPayScalePoints
        [Models.tblPayScalePoint](T1.tblPayScalePoint_PayScale, T1.tblPayScalePoint_PayScalePoint, T1.tblPayScalePoint_EffectiveDate, T1.tblPayScalePoint_PayScale01Amt, T1.tblPayScalePoint_PayScale02Amt, T1.tblPayScalePoint_PayScale03Amt, T1.tblPayScalePoint_PayScale04Amt, T1.tblPayScalePoint_PayScale05Amt, T1.tblPayScalePoint_PayScale06Amt, T1.tblPayScalePoint_PayScale07Amt, T1.tblPayScalePoint_PayScale08Amt, T1.tblPayScalePoint_PayScale09Amt, T1.tblPayScalePoint_PayScale10Amt, T1.tblPayScalePoint_PayScale11Amt, T1.tblPayScalePoint_PayScale12Amt)
    FROM (
        SELECT 
            T.PayScale AS tblPayScalePoint_PayScale, 
            T.PayScalePoint AS tblPayScalePoint_PayScalePoint, 
            T.EffectiveDate AS tblPayScalePoint_EffectiveDate, 
            T.PayScale01Amt AS tblPayScalePoint_PayScale01Amt, 
            T.PayScale02Amt AS tblPayScalePoint_PayScale02Amt, 
            T.PayScale03Amt AS tblPayScalePoint_PayScale03Amt, 
            T.PayScale04Amt AS tblPayScalePoint_PayScale04Amt, 
            T.PayScale05Amt AS tblPayScalePoint_PayScale05Amt, 
            T.PayScale06Amt AS tblPayScalePoint_PayScale06Amt, 
            T.PayScale07Amt AS tblPayScalePoint_PayScale07Amt, 
            T.PayScale08Amt AS tblPayScalePoint_PayScale08Amt, 
            T.PayScale09Amt AS tblPayScalePoint_PayScale09Amt, 
            T.PayScale10Amt AS tblPayScalePoint_PayScale10Amt, 
            T.PayScale11Amt AS tblPayScalePoint_PayScale11Amt, 
            T.PayScale12Amt AS tblPayScalePoint_PayScale12Amt, 
            True AS _from0
        FROM ModelsStoreContainer.tblPayScalePoint AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the view for Entities.tblPayslips from ModelsStoreContainer.tblPayslip, passing
        ''' seven aliased columns to the Models.tblPayslip constructor in a fixed order. As in the
        ''' other views, the set name in the key is plural while the entity type and store table are
        ''' singular. Keep that difference as it stands when editing.
        ''' </summary>
        Private Function GetView339() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Ref is a keyword in Entity SQL, so the store column is written as T.[Ref] with
            ' brackets. Without the brackets the parser would read it as the REF operator, and the
            ' whole view would fail to parse. Any other column whose name is a keyword needs the
            ' same escaping.
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPayslips", "
    SELECT VALUE -- Constructing tblPayslips
        [Models.tblPayslip](T1.tblPayslip_TransID, T1.tblPayslip_TransDate, T1.tblPayslip_Bank, T1.tblPayslip_Ref, T1.tblPayslip_TransValue, T1.tblPayslip_TransNo, T1.tblPayslip_RequiresFinanceSync)
    FROM (
        SELECT 
            T.TransID AS tblPayslip_TransID, 
            T.TransDate AS tblPayslip_TransDate, 
            T.Bank AS tblPayslip_Bank, 
            T.[Ref] AS tblPayslip_Ref, 
            T.TransValue AS tblPayslip_TransValue, 
            T.TransNo AS tblPayslip_TransNo, 
            T.RequiresFinanceSync AS tblPayslip_RequiresFinanceSync, 
            True AS _from0
        FROM ModelsStoreContainer.tblPayslip AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Reads only tblPayslipLine, passing thirteen columns in order from TransLineId to
        ''' AccountNo. Nothing here joins to tblPayslip, so the TransID value is passed through as a
        ''' plain scalar. The entity it builds carries no data from the header table.
        ''' </summary>
        Private Function GetView340() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPayslipLines", "
    SELECT VALUE -- Constructing tblPayslipLines
        [Models.tblPayslipLine](T1.tblPayslipLine_TransLineId, T1.tblPayslipLine_TransID, T1.tblPayslipLine_TransLineNo, T1.tblPayslipLine_TransValue, T1.tblPayslipLine_ReceiptType, T1.tblPayslipLine_Narrative, T1.tblPayslipLine_ChequeNo, T1.tblPayslipLine_PaySlipNo, T1.tblPayslipLine_PaySlipDate, T1.tblPayslipLine_InvoiceSetID, T1.tblPayslipLine_BillingType, T1.tblPayslipLine_AccountType, T1.tblPayslipLine_AccountNo)
    FROM (
        SELECT 
            T.TransLineId AS tblPayslipLine_TransLineId, 
            T.TransID AS tblPayslipLine_TransID, 
            T.TransLineNo AS tblPayslipLine_TransLineNo, 
            T.TransValue AS tblPayslipLine_TransValue, 
            T.ReceiptType AS tblPayslipLine_ReceiptType, 
            T.Narrative AS tblPayslipLine_Narrative, 
            T.ChequeNo AS tblPayslipLine_ChequeNo, 
            T.PaySlipNo AS tblPayslipLine_PaySlipNo, 
            T.PaySlipDate AS tblPayslipLine_PaySlipDate, 
            T.InvoiceSetID AS tblPayslipLine_InvoiceSetID, 
            T.BillingType AS tblPayslipLine_BillingType, 
            T.AccountType AS tblPayslipLine_AccountType, 
            T.AccountNo AS tblPayslipLine_AccountNo, 
            True AS _from0
        FROM ModelsStoreContainer.tblPayslipLine AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the smallest view in this group: four columns from tblPayslipSubLine passed to
        ''' Models.tblPayslipSubLine. TransLineSubLineID comes first and LedgerCodeId last. Keep
        ''' that sequence if the entity type's properties are reordered.
        ''' </summary>
        Private Function GetView341() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPayslipSubLines", "
    SELECT VALUE -- Constructing tblPayslipSubLines
        [Models.tblPayslipSubLine](T1.tblPayslipSubLine_TransLineSubLineID, T1.tblPayslipSubLine_TransLineID, T1.tblPayslipSubLine_AssignedValue, T1.tblPayslipSubLine_LedgerCodeId)
    FROM (
        SELECT 
            T.TransLineSubLineID AS tblPayslipSubLine_TransLineSubLineID, 
            T.TransLineID AS tblPayslipSubLine_TransLineID, 
            T.AssignedValue AS tblPayslipSubLine_AssignedValue, 
            T.LedgerCodeId AS tblPayslipSubLine_LedgerCodeId, 
            True AS _from0
        FROM ModelsStoreContainer.tblPayslipSubLine AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Maps tblProduct onto Models.tblProduct with eight arguments, from Product through
        ''' UnitPrice. Archive is passed as read, so rows of every Archive value appear in the set.
        ''' Any filtering on it has to happen in queries over the set, not here.
        ''' </summary>
        Private Function GetView342() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProducts", "
    SELECT VALUE -- Constructing tblProducts
        [Models.tblProduct](T1.tblProduct_Product, T1.tblProduct_ProductGroup, T1.tblProduct_ProductDsc, T1.tblProduct_VATCode, T1.tblProduct_LedgerCodeID, T1.tblProduct_Archive, T1.tblProduct_UnitOfSale, T1.tblProduct_UnitPrice)
    FROM (
        SELECT 
            T.Product AS tblProduct_Product, 
            T.ProductGroup AS tblProduct_ProductGroup, 
            T.ProductDsc AS tblProduct_ProductDsc, 
            T.VATCode AS tblProduct_VATCode, 
            T.LedgerCodeID AS tblProduct_LedgerCodeID, 
            T.Archive AS tblProduct_Archive, 
            T.UnitOfSale AS tblProduct_UnitOfSale, 
            T.UnitPrice AS tblProduct_UnitPrice, 
            True AS _from0
        FROM ModelsStoreContainer.tblProduct AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the view for Entities.tblProductGroups from three columns: ProductGroup,
        ''' ProductGroupDsc and Archive, in that order. As in the product view, no row is excluded,
        ''' whatever its Archive value.
        ''' </summary>
        Private Function GetView343() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProductGroups", "
    SELECT VALUE -- Constructing tblProductGroups
        [Models.tblProductGroup](T1.tblProductGroup_ProductGroup, T1.tblProductGroup_ProductGroupDsc, T1.tblProductGroup_Archive)
    FROM (
        SELECT 
            T.ProductGroup AS tblProductGroup_ProductGroup, 
            T.ProductGroupDsc AS tblProductGroup_ProductGroupDsc, 
            T.Archive AS tblProductGroup_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblProductGroup AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' The key is Entities.tblProspectus and the store table is tblProspectus, but the entity
        ''' type and every alias use tblProspectu. The set name, type name and aliases must each be
        ''' kept exactly as written, because they do not follow the plural-to-singular pattern of
        ''' the other views.
        ''' </summary>
        Private Function GetView344() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Passes fourteen columns by position. ActivityRate1 through ActivityRate4 are the
            ' sixth to ninth arguments, between Teacher and AvailableFrom. Inserting a column
            ' before them shifts every later argument by one.
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProspectus", "
    SELECT VALUE -- Constructing tblProspectus
        [Models.tblProspectu](T1.tblProspectu_Prospectus, T1.tblProspectu_ContactID, T1.tblProspectu_Activity, T1.tblProspectu_BillingType, T1.tblProspectu_Teacher, T1.tblProspectu_ActivityRate1, T1.tblProspectu_ActivityRate2, T1.tblProspectu_ActivityRate3, T1.tblProspectu_ActivityRate4, T1.tblProspectu_AvailableFrom, T1.tblProspectu_ProspectusDsc, T1.tblProspectu_Notes, T1.tblProspectu_ProvisionType, T1.tblProspectu_Active)
    FROM (
        SELECT 
            T.Prospectus AS tblProspectu_Prospectus, 
            T.ContactID AS tblProspectu_ContactID, 
            T.Activity AS tblProspectu_Activity, 
            T.BillingType AS tblProspectu_BillingType, 
            T.Teacher AS tblProspectu_Teacher, 
            T.ActivityRate1 AS tblProspectu_ActivityRate1, 
            T.ActivityRate2 AS tblProspectu_ActivityRate2, 
            T.ActivityRate3 AS tblProspectu_ActivityRate3, 
            T.ActivityRate4 AS tblProspectu_ActivityRate4, 
            T.AvailableFrom AS tblProspectu_AvailableFrom, 
            T.ProspectusDsc AS tblProspectu_ProspectusDsc, 
            T.Notes AS tblProspectu_Notes, 
            T.ProvisionType AS tblProspectu_ProvisionType, 
            T.Active AS tblProspectu_Active, 
            True AS _from0
        FROM ModelsStoreContainer.tblProspectus AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Maps tblProvision onto Models.tblProvision with eleven arguments. The sequence runs
        ''' Provision, ActivityPlan, ProvisionPeriod, StartDate, EndDate, Status, MaxSessions,
        ''' PupilCount, VenueRoom, ProvisionCost and DiscountPercentage. ActivityPlan and
        ''' ProvisionPeriod are read as plain column values, not through a join.
        ''' </summary>
        Private Function GetView345() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProvisions", "
    SELECT VALUE -- Constructing tblProvisions
        [Models.tblProvision](T1.tblProvision_Provision, T1.tblProvision_ActivityPlan, T1.tblProvision_ProvisionPeriod, T1.tblProvision_StartDate, T1.tblProvision_EndDate, T1.tblProvision_Status, T1.tblProvision_MaxSessions, T1.tblProvision_PupilCount, T1.tblProvision_VenueRoom, T1.tblProvision_ProvisionCost, T1.tblProvision_DiscountPercentage)
    FROM (
        SELECT 
            T.Provision AS tblProvision_Provision, 
            T.ActivityPlan AS tblProvision_ActivityPlan, 
            T.ProvisionPeriod AS tblProvision_ProvisionPeriod, 
            T.StartDate AS tblProvision_StartDate, 
            T.EndDate AS tblProvision_EndDate, 
            T.Status AS tblProvision_Status, 
            T.MaxSessions AS tblProvision_MaxSessions, 
            T.PupilCount AS tblProvision_PupilCount, 
            T.VenueRoom AS tblProvision_VenueRoom, 
            T.ProvisionCost AS tblProvision_ProvisionCost, 
            T.DiscountPercentage AS tblProvision_DiscountPercentage, 
            True AS _from0
        FROM ModelsStoreContainer.tblProvision AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Passes twelve columns. BreakFromDate and BreakToDate sit between FromDate and ToDate, as
        ''' the seventh and eighth arguments. The order follows the constructor of
        ''' Models.tblProvisionPeriod, not alphabetical order.
        ''' </summary>
        Private Function GetView346() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProvisionPeriods", "
    SELECT VALUE -- Constructing tblProvisionPeriods
        [Models.tblProvisionPeriod](T1.tblProvisionPeriod_ProvisionPeriod, T1.tblProvisionPeriod_ProvisionPeriodDsc, T1.tblProvisionPeriod_ProvisionType, T1.tblProvisionPeriod_PeriodYear, T1.tblProvisionPeriod_PeriodNo, T1.tblProvisionPeriod_FromDate, T1.tblProvisionPeriod_BreakFromDate, T1.tblProvisionPeriod_BreakToDate, T1.tblProvisionPeriod_ToDate, T1.tblProvisionPeriod_DefaultSessions, T1.tblProvisionPeriod_DefaultMaxSessions, T1.tblProvisionPeriod_OpenReporting)
    FROM (
        SELECT 
            T.ProvisionPeriod AS tblProvisionPeriod_ProvisionPeriod, 
            T.ProvisionPeriodDsc AS tblProvisionPeriod_ProvisionPeriodDsc, 
            T.ProvisionType AS tblProvisionPeriod_ProvisionType, 
            T.PeriodYear AS tblProvisionPeriod_PeriodYear, 
            T.PeriodNo AS tblProvisionPeriod_PeriodNo, 
            T.FromDate AS tblProvisionPeriod_FromDate, 
            T.BreakFromDate AS tblProvisionPeriod_BreakFromDate, 
            T.BreakToDate AS tblProvisionPeriod_BreakToDate, 
            T.ToDate AS tblProvisionPeriod_ToDate, 
            T.DefaultSessions AS tblProvisionPeriod_DefaultSessions, 
            T.DefaultMaxSessions AS tblProvisionPeriod_DefaultMaxSessions, 
            T.OpenReporting AS tblProvisionPeriod_OpenReporting, 
            True AS _from0
        FROM ModelsStoreContainer.tblProvisionPeriod AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the view for Entities.tblProvisionTypes from eight columns of tblProvisionType,
        ''' from ProvisionType through Archive. The DefaultSessions alias here is
        ''' tblProvisionType_DefaultSessions. The prefix keeps it distinct from the period view's
        ''' alias of the same column name, because each query resolves only its own aliases.
        ''' </summary>
        Private Function GetView347() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblProvisionTypes", "
    SELECT VALUE -- Constructing tblProvisionTypes
        [Models.tblProvisionType](T1.tblProvisionType_ProvisionType, T1.tblProvisionType_ProvisionTypeDsc, T1.tblProvisionType_PeriodType, T1.tblProvisionType_DefineProvisionBreaks, T1.tblProvisionType_DefaultFrequency, T1.tblProvisionType_DefaultSessions, T1.tblProvisionType_DefaultDuration, T1.tblProvisionType_Archive)
    FROM (
        SELECT 
            T.ProvisionType AS tblProvisionType_ProvisionType, 
            T.ProvisionTypeDsc AS tblProvisionType_ProvisionTypeDsc, 
            T.PeriodType AS tblProvisionType_PeriodType, 
            T.DefineProvisionBreaks AS tblProvisionType_DefineProvisionBreaks, 
            T.DefaultFrequency AS tblProvisionType_DefaultFrequency, 
            T.DefaultSessions AS tblProvisionType_DefaultSessions, 
            T.DefaultDuration AS tblProvisionType_DefaultDuration, 
            T.Archive AS tblProvisionType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblProvisionType AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the longest query in this group, for Entities.tblPupilApplications, by appending
        ''' literal fragments to a StringBuilder and only then pairing the text with its key. The
        ''' result has the same two-level shape as the other views. Only the way the text is
        ''' assembled differs.
        ''' </summary>
        Private Function GetView348() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim stringBuilder As System.Text.StringBuilder
            ' The capacity of 4348 characters only preallocates the buffer. StringBuilder grows on
            ' its own if the appended text is longer, so changing the query never requires
            ' changing this number for correctness.
            stringBuilder = New System.Text.StringBuilder(4348)
            ' The fragments are split at fixed lengths, not at token boundaries. For example, this
            ' fragment ends in tblPupilApplication_C and the next begins with ustomerType, and
            ' together they form tblPupilApplication_CustomerType. Adding a space, line break or
            ' quote at any seam would split an identifier and break the query.
            stringBuilder.Append("
    SELECT VALUE -- Constructing tblPupilApplications
        [Models.tblPupilApplication](T1.tblPupilApplication_PupilApplication, T1.tblPupilApplication_C")
            stringBuilder.Append("ustomerType, T1.tblPupilApplication_ResourceSource, T1.tblPupilApplic")
            stringBuilder.Append("ation_ApplicationDate, T1.tblPupilApplication_StartDate, T1.tblPupilA")
            stringBuilder.Append("pplication_TuitionCost, T1.tblPupilApplication_PayerTuitionRemissionA")
            stringBuilder.Append("mt, T1.tblPupilApplication_TuitionRemissionAmt, T1.tblPupilApplicatio")
            stringBuilder.Append("n_TuitionSubsidyAmt, T1.tblPupilApplication_SiblingDiscountAmt, T1.tb")
            stringBuilder.Append("lPupilApplication_EnrolmentFee, T1.tblPupilApplication_PaymentType, ")
            stringBuilder.Append("T1.tblPupilApplication_ChequeNo, T1.tblPupilApplication_PaymentNotes,")
            stringBuilder.Append(" T1.tblPupilApplication_PrintReceipt, T1.tblPupilApplication_PaidWith")
            ' Each seam can fall anywhere. Here PaidWith and Application join across two appends,
            ' and the next seam splits tblPupilApplication between tblPupilApplica and tion. When
            ' adding a column, append it as its own fragment or edit inside one fragment, so the
            ' existing seams stay intact.
            stringBuilder.Append("Application, T1.tblPupilApplication_ReceiptLineNo, T1.tblPupilApplica")
            stringBuilder.Append("tion_MultiActivityAmt, T1.tblPupilApplication_PupilID, T1.tblPupilApp")
            stringBuilder.Append("lication_CustomerContactID, T1.tblPupilApplication_Debtor, T1.tblPupi")
            stringBuilder.Append("lApplication_ActivityPlan, T1.tblPupilApplication_TeacherID, T1.tblPu")
            stringBuilder.Append("pilApplication_ResourceGroup, T1.tblPupilApplication_StartAssessment,")
            stringBuilder.Append(" T1.tblPupilApplication_TuitionActivityRate, T1.tblPupilApplication_P")
            stringBuilder.Append("ayerTuitionRemission, T1.tblPupilApplication_TuitionRemission, T1.tblP")
            stringBuilder.Append("upilApplication_TuitionSubsidy, T1.tblPupilApplication_ReceiptNo, T1.t")
            stringBuilder.Append("blPupilApplication_PupilTuitionID, T1.tblPupilApplication_Subject, T1.")
            stringBuilder.Append("tblPupilApplication_InvoiceID, T1.tblPupilApplication_InvoiceNo, T1.tb")
            stringBuilder.Append("lPupilApplication_CoachRoute, T1.tblPupilApplication_CoachRouteStop, ")
            stringBuilder.Append("T1.tblPupilApplication_CoachFee, T1.tblPupilApplication_ReceiptID, T1.")
            ' This last fragment closes the constructor list after tblPupilApplication_VATValue.
            ' It also holds the entire inner SELECT, which aliases each store column in the same
            ' order as the constructor arguments, so the two lists must be edited together.
            stringBuilder.Append("tblPupilApplication_VATValue)
    FROM (
        SELECT 
            T.PupilApplication AS tblPupilApplication_PupilApplication, 
            T.CustomerType AS tblPupilApplication_CustomerType, 
            T.ResourceSource AS tblPupilApplication_ResourceSource, 
            T.ApplicationDate AS tblPupilApplication_ApplicationDate, 
            T.StartDate AS tblPupilApplication_StartDate, 
            T.TuitionCost AS tblPupilApplication_TuitionCost, 
            T.PayerTuitionRemissionAmt AS tblPupilApplication_PayerTuitionRemissionAmt, 
            T.TuitionRemissionAmt AS tblPupilApplication_TuitionRemissionAmt, 
            T.TuitionSubsidyAmt AS tblPupilApplication_TuitionSubsidyAmt, 
            T.SiblingDiscountAmt AS tblPupilApplication_SiblingDiscountAmt, 
            T.EnrolmentFee AS tblPupilApplication_EnrolmentFee, 
            T.PaymentType AS tblPupilApplication_PaymentType, 
            T.ChequeNo AS tblPupilApplication_ChequeNo, 
            T.PaymentNotes AS tblPupilApplication_PaymentNotes, 
            T.PrintReceipt AS tblPupilApplication_PrintReceipt, 
            T.PaidWithApplication AS tblPupilApplication_PaidWithApplication, 
            T.ReceiptLineNo AS tblPupilApplication_ReceiptLineNo, 
            T.MultiActivityAmt AS tblPupilApplication_MultiActivityAmt, 
            T.PupilID AS tblPupilApplication_PupilID, 
            T.CustomerContactID AS tblPupilApplication_CustomerContactID, 
            T.Debtor AS tblPupilApplication_Debtor, 
            T.ActivityPlan AS tblPupilApplication_ActivityPlan, 
            T.TeacherID AS tblPupilApplication_TeacherID, 
            T.ResourceGroup AS tblPupilApplication_ResourceGroup, 
            T.StartAssessment AS tblPupilApplication_StartAssessment, 
            T.TuitionActivityRate AS tblPupilApplication_TuitionActivityRate, 
            T.PayerTuitionRemission AS tblPupilApplication_PayerTuitionRemission, 
            T.TuitionRemission AS tblPupilApplication_TuitionRemission, 
            T.TuitionSubsidy AS tblPupilApplication_TuitionSubsidy, 
            T.ReceiptNo AS tblPupilApplication_ReceiptNo, 
            T.PupilTuitionID AS tblPupilApplication_PupilTuitionID, 
            T.Subject AS tblPupilApplication_Subject, 
            T.InvoiceID AS tblPupilApplication_InvoiceID, 
            T.InvoiceNo AS tblPupilApplication_InvoiceNo, 
            T.CoachRoute AS tblPupilApplication_CoachRoute, 
            T.CoachRouteStop AS tblPupilApplication_CoachRouteStop, 
            T.CoachFee AS tblPupilApplication_CoachFee, 
            T.ReceiptID AS tblPupilApplication_ReceiptID, 
            T.VATValue AS tblPupilApplication_VATValue, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilApplication AS T
    ) AS T1")
            ' The key is attached only after ToString has produced the full text. Until then the
            ' query is incomplete, so no partial view can be paired with the set.
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilApplications", stringBuilder.ToString)
            Return resultView
        End Function
        
        ''' <summary>
        ''' Passes nine columns to Models.tblPupilAttendance. DiaryVenueId comes first and the
        ''' PupilAttendance column is only the seventh argument. OrgDuration and OrgOffset come
        ''' last, after RegisterKey. This order follows the constructor, not the apparent key
        ''' column.
        ''' </summary>
        Private Function GetView349() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilAttendances", "
    SELECT VALUE -- Constructing tblPupilAttendances
        [Models.tblPupilAttendance](T1.tblPupilAttendance_DiaryVenueId, T1.tblPupilAttendance_PupilTuitionDetail, T1.tblPupilAttendance_Notes, T1.tblPupilAttendance_Offset, T1.tblPupilAttendance_Duration, T1.tblPupilAttendance_RegisterKey, T1.tblPupilAttendance_PupilAttendance, T1.tblPupilAttendance_OrgDuration, T1.tblPupilAttendance_OrgOffset)
    FROM (
        SELECT 
            T.DiaryVenueId AS tblPupilAttendance_DiaryVenueId, 
            T.PupilTuitionDetail AS tblPupilAttendance_PupilTuitionDetail, 
            T.Notes AS tblPupilAttendance_Notes, 
            T.Offset AS tblPupilAttendance_Offset, 
            T.Duration AS tblPupilAttendance_Duration, 
            T.RegisterKey AS tblPupilAttendance_RegisterKey, 
            T.PupilAttendance AS tblPupilAttendance_PupilAttendance, 
            T.OrgDuration AS tblPupilAttendance_OrgDuration, 
            T.OrgOffset AS tblPupilAttendance_OrgOffset, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilAttendance AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Maps tblPupilCourseTuition with six arguments. PupilTuitionID comes before
        ''' PupilCourseTuition, so the first argument is the PupilTuitionID column. Swapping the two
        ''' would silently put each value in the other's slot.
        ''' </summary>
        Private Function GetView350() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilCourseTuitions", "
    SELECT VALUE -- Constructing tblPupilCourseTuitions
        [Models.tblPupilCourseTuition](T1.tblPupilCourseTuition_PupilTuitionID, T1.tblPupilCourseTuition_PupilCourseTuition, T1.tblPupilCourseTuition_PrevYearsInTuition, T1.tblPupilCourseTuition_CourseStartGrade, T1.tblPupilCourseTuition_RequiresAudition, T1.tblPupilCourseTuition_UnaccompaniedLeaver)
    FROM (
        SELECT 
            T.PupilTuitionID AS tblPupilCourseTuition_PupilTuitionID, 
            T.PupilCourseTuition AS tblPupilCourseTuition_PupilCourseTuition, 
            T.PrevYearsInTuition AS tblPupilCourseTuition_PrevYearsInTuition, 
            T.CourseStartGrade AS tblPupilCourseTuition_CourseStartGrade, 
            T.RequiresAudition AS tblPupilCourseTuition_RequiresAudition, 
            T.UnaccompaniedLeaver AS tblPupilCourseTuition_UnaccompaniedLeaver, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilCourseTuition AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Builds the view for Entities.tblPupilPaths from seven columns, from PupilPathID through
        ''' HireID. FinishDate and LeaveReason are passed as stored. The view does not check them
        ''' against StartDate or fill them in.
        ''' </summary>
        Private Function GetView351() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilPaths", "
    SELECT VALUE -- Constructing tblPupilPaths
        [Models.tblPupilPath](T1.tblPupilPath_PupilPathID, T1.tblPupilPath_PupilID, T1.tblPupilPath_StartDate, T1.tblPupilPath_FinishDate, T1.tblPupilPath_Notes, T1.tblPupilPath_LeaveReason, T1.tblPupilPath_HireID)
    FROM (
        SELECT 
            T.PupilPathID AS tblPupilPath_PupilPathID, 
            T.PupilID AS tblPupilPath_PupilID, 
            T.StartDate AS tblPupilPath_StartDate, 
            T.FinishDate AS tblPupilPath_FinishDate, 
            T.Notes AS tblPupilPath_Notes, 
            T.LeaveReason AS tblPupilPath_LeaveReason, 
            T.HireID AS tblPupilPath_HireID, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilPath AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Passes fifteen columns to Models.tblPupilProvision. PupilProvision, PupilTuitionDetail
        ''' and Provision come first, and the five Report columns come last, ending with
        ''' ReportTeacherID. Offset and Duration are the fifth and eighth arguments, with Assessment
        ''' and Subject between them.
        ''' </summary>
        Private Function GetView352() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilProvisions", "
    SELECT VALUE -- Constructing tblPupilProvisions
        [Models.tblPupilProvision](T1.tblPupilProvision_PupilProvision, T1.tblPupilProvision_PupilTuitionDetail, T1.tblPupilProvision_Provision, T1.tblPupilProvision_TeachingGroup, T1.tblPupilProvision_Offset, T1.tblPupilProvision_Assessment, T1.tblPupilProvision_Subject, T1.tblPupilProvision_Duration, T1.tblPupilProvision_LessonType, T1.tblPupilProvision_ReportManagerAnnotation, T1.tblPupilProvision_ReportManagerComment, T1.tblPupilProvision_ReportAuthorisedBy, T1.tblPupilProvision_ReportTeacherComment, T1.tblPupilProvision_ReportStatus, T1.tblPupilProvision_ReportTeacherID)
    FROM (
        SELECT 
            T.PupilProvision AS tblPupilProvision_PupilProvision, 
            T.PupilTuitionDetail AS tblPupilProvision_PupilTuitionDetail, 
            T.Provision AS tblPupilProvision_Provision, 
            T.TeachingGroup AS tblPupilProvision_TeachingGroup, 
            T.Offset AS tblPupilProvision_Offset, 
            T.Assessment AS tblPupilProvision_Assessment, 
            T.Subject AS tblPupilProvision_Subject, 
            T.Duration AS tblPupilProvision_Duration, 
            T.LessonType AS tblPupilProvision_LessonType, 
            T.ReportManagerAnnotation AS tblPupilProvision_ReportManagerAnnotation, 
            T.ReportManagerComment AS tblPupilProvision_ReportManagerComment, 
            T.ReportAuthorisedBy AS tblPupilProvision_ReportAuthorisedBy, 
            T.ReportTeacherComment AS tblPupilProvision_ReportTeacherComment, 
            T.ReportStatus AS tblPupilProvision_ReportStatus, 
            T.ReportTeacherID AS tblPupilProvision_ReportTeacherID, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilProvision AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Maps tblPupilSchool onto Models.tblPupilSchool with five arguments: PupilSchool,
        ''' SchoolID, PupilID, StartDate and EndDate. Every store row becomes one entity, and
        ''' overlapping date ranges for the same PupilID pass through unchanged.
        ''' </summary>
        Private Function GetView353() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblPupilSchools", "
    SELECT VALUE -- Constructing tblPupilSchools
        [Models.tblPupilSchool](T1.tblPupilSchool_PupilSchool, T1.tblPupilSchool_SchoolID, T1.tblPupilSchool_PupilID, T1.tblPupilSchool_StartDate, T1.tblPupilSchool_EndDate)
    FROM (
        SELECT 
            T.PupilSchool AS tblPupilSchool_PupilSchool, 
            T.SchoolID AS tblPupilSchool_SchoolID, 
            T.PupilID AS tblPupilSchool_PupilID, 
            T.StartDate AS tblPupilSchool_StartDate, 
            T.EndDate AS tblPupilSchool_EndDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblPupilSchool AS T
    ) AS T1")
            ' Like every GetView method here, returns a newly built pair and keeps nothing between
            ' calls, so repeated calls give equal key and query text.
            Return resultView
        End Function
    End Class
End Namespace
