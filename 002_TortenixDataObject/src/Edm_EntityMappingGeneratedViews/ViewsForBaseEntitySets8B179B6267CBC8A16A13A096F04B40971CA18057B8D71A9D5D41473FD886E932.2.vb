' Supplies the Entity Framework with mapping views written as Entity SQL text, one per extent,
' through the EntityViewContainer base class. Each GetViewN function takes no input and returns a
' pair of extent name and view query. All of them except GetView1 are keyed by a
' ModelsStoreContainer table set and rebuild that table's rows from the matching Entities set,
' which is the update direction. GetView1 goes the other way and builds Entities.sysdiagrams
' entities from the store table. The functions share no state, so they can be called in any order
' and more than once, and every view is a plain column-for-column copy: an inner SELECT renames
' each source property to an alias, and an outer SELECT VALUE passes those aliases by position to
' the target type's constructor.
Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Update view for the store set sysdiagrams, built from the conceptual
        ''' Entities.sysdiagrams set. GetView1 maps the same five columns in the opposite direction,
        ''' so a column added or renamed here has to be matched there.
        ''' </summary>
        Private Function GetView0() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The line break after the -- text is part of the literal and is required. Entity SQL
            ' reads -- as a comment running to the end of the line, so joining these lines would
            ' comment out the constructor call and the FROM clause.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.sysdiagrams", "
    SELECT VALUE -- Constructing sysdiagrams
        [Models.Store.sysdiagrams](T1.sysdiagrams_name, T1.[sysdiagrams.principal_id], T1.[sysdiagrams.diagram_id], T1.sysdiagrams_version, T1.sysdiagrams_definition)
    FROM (
        SELECT 
            T.name AS sysdiagrams_name, 
            T.principal_id AS [sysdiagrams.principal_id], 
            T.diagram_id AS [sysdiagrams.diagram_id], 
            T.version AS sysdiagrams_version, 
            T.definition AS sysdiagrams_definition, 
            True AS _from0
        FROM Entities.sysdiagrams AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Query view for the conceptual set. It reads ModelsStoreContainer.sysdiagrams and
        ''' constructs Models.sysdiagram, the singular conceptual type, while GetView0 constructs
        ''' Models.Store.sysdiagrams rows.
        ''' </summary>
        Private Function GetView1() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Aliases here use the prefix sysdiagram_ instead of GetView0's sysdiagrams_. Aliases
            ' are local to one query string, so they only need to agree between its inner SELECT
            ' and its constructor call. The dotted aliases must stay in brackets, because an
            ' unbracketed dot would be read as member access.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("Entities.sysdiagrams", "
    SELECT VALUE -- Constructing sysdiagrams
        [Models.sysdiagram](T1.sysdiagram_name, T1.[sysdiagram.principal_id], T1.[sysdiagram.diagram_id], T1.sysdiagram_version, T1.sysdiagram_definition)
    FROM (
        SELECT 
            T.name AS sysdiagram_name, 
            T.principal_id AS [sysdiagram.principal_id], 
            T.diagram_id AS [sysdiagram.diagram_id], 
            T.version AS sysdiagram_version, 
            T.definition AS sysdiagram_definition, 
            True AS _from0
        FROM ModelsStoreContainer.sysdiagrams AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblAccountType. The conceptual set name is plural
        ''' (Entities.tblAccountTypes), but the key keeps the singular store name, and the key must
        ''' match the store extent exactly.
        ''' </summary>
        Private Function GetView2() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Constructor arguments are positional, so the three aliases must follow the order in
            ' which Models.Store.tblAccountType declares its properties. Reordering this argument
            ' list changes which column receives which value; reordering the inner SELECT does
            ' not, because the arguments refer to it by alias.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAccountType", "
    SELECT VALUE -- Constructing tblAccountType
        [Models.Store.tblAccountType](T1.tblAccountType_AccountType, T1.tblAccountType_AccountDsc, T1.tblAccountType_AccountName)
    FROM (
        SELECT 
            T.AccountType AS tblAccountType_AccountType, 
            T.AccountDsc AS tblAccountType_AccountDsc, 
            T.AccountName AS tblAccountType_AccountName, 
            True AS _from0
        FROM Entities.tblAccountTypes AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivity: seven columns, including LedgerCodeID and ReportDiscipline.
        ''' There is no WHERE or join, so each entity in Entities.tblActivities yields exactly one
        ''' store row.
        ''' </summary>
        Private Function GetView3() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' True AS _from0 is selected in every view here but never passed to the constructor,
            ' so it adds no value to the constructed row.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivity", "
    SELECT VALUE -- Constructing tblActivity
        [Models.Store.tblActivity](T1.tblActivity_Activity, T1.tblActivity_ActivityDsc, T1.tblActivity_ActivityGroup, T1.tblActivity_DefaultSubject, T1.tblActivity_Archive, T1.tblActivity_LedgerCodeID, T1.tblActivity_ReportDiscipline)
    FROM (
        SELECT 
            T.Activity AS tblActivity_Activity, 
            T.ActivityDsc AS tblActivity_ActivityDsc, 
            T.ActivityGroup AS tblActivity_ActivityGroup, 
            T.DefaultSubject AS tblActivity_DefaultSubject, 
            T.Archive AS tblActivity_Archive, 
            T.LedgerCodeID AS tblActivity_LedgerCodeID, 
            T.ReportDiscipline AS tblActivity_ReportDiscipline, 
            True AS _from0
        FROM Entities.tblActivities AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityClassification, with the same three-column shape as GetView11
        ''' and GetView17: an identifying column, its Dsc column and Archive.
        ''' </summary>
        Private Function GetView4() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityClassification", "
    SELECT VALUE -- Constructing tblActivityClassification
        [Models.Store.tblActivityClassification](T1.tblActivityClassification_ActivityClassification, T1.tblActivityClassification_ActivityClassificationDsc, T1.tblActivityClassification_Archive)
    FROM (
        SELECT 
            T.ActivityClassification AS tblActivityClassification_ActivityClassification, 
            T.ActivityClassificationDsc AS tblActivityClassification_ActivityClassificationDsc, 
            T.Archive AS tblActivityClassification_Archive, 
            True AS _from0
        FROM Entities.tblActivityClassifications AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityGroup: seven columns, among them ActivityType, ContractType,
        ''' ActivityClassification and VATCode, each copied unchanged from
        ''' Entities.tblActivityGroups.
        ''' </summary>
        Private Function GetView5() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityGroup", "
    SELECT VALUE -- Constructing tblActivityGroup
        [Models.Store.tblActivityGroup](T1.tblActivityGroup_ActivityGroup, T1.tblActivityGroup_ActivityGroupDsc, T1.tblActivityGroup_ActivityType, T1.tblActivityGroup_ContractType, T1.tblActivityGroup_ActivityClassification, T1.tblActivityGroup_Archive, T1.tblActivityGroup_VATCode)
    FROM (
        SELECT 
            T.ActivityGroup AS tblActivityGroup_ActivityGroup, 
            T.ActivityGroupDsc AS tblActivityGroup_ActivityGroupDsc, 
            T.ActivityType AS tblActivityGroup_ActivityType, 
            T.ContractType AS tblActivityGroup_ContractType, 
            T.ActivityClassification AS tblActivityGroup_ActivityClassification, 
            T.Archive AS tblActivityGroup_Archive, 
            T.VATCode AS tblActivityGroup_VATCode, 
            True AS _from0
        FROM Entities.tblActivityGroups AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityPlan, covering 24 columns. It is the same column-for-column
        ''' mapping as the single-literal functions, but the text is assembled from fixed fragments
        ''' in a StringBuilder.
        ''' </summary>
        Private Function GetView6() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Declared without a value and assigned only once the full text exists, so the
            ' returned pair never holds a partial view.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' 2443 is only the initial capacity. StringBuilder grows when the appended text
            ' exceeds it, so editing the fragments never requires changing this number; a smaller
            ' value only costs a reallocation.
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2443)
            ' Fragment boundaries ignore token boundaries: this fragment stops inside the
            ' constructor list, and the next one starts with a comma. The pieces make sense only
            ' when appended in exactly this sequence.
            viewBuilder.Append("
    SELECT VALUE -- Constructing tblActivityPlan
        [Models.Store.tblActivityPlan](T1.tblActivityPlan_ActivityPlan, T1.tblActivityPlan_CustomerContactID")
            ' An identifier split across fragments: this one ends with tblA and the next begins
            ' ctivityPlan_ChargeBasis, which join to T1.tblActivityPlan_ChargeBasis. Edit the
            ' joined text and keep both halves consistent.
            viewBuilder.Append(", T1.tblActivityPlan_VenueContactID, T1.tblActivityPlan_ActivityPlanDsc, T1.tblA")
            viewBuilder.Append("ctivityPlan_ChargeBasis, T1.tblActivityPlan_StartDate, T1.tblActivityPlan_EndDat")
            viewBuilder.Append("e, T1.tblActivityPlan_ProvisionType, T1.tblActivityPlan_BillingType, T1.tblActiv")
            viewBuilder.Append("ityPlan_Activity, T1.tblActivityPlan_PublishOnLine, T1.tblActivityPlan_Frequency")
            viewBuilder.Append(", T1.tblActivityPlan_CustomerOrderNo, T1.tblActivityPlan_ActivityRate1, T1.tblAc")
            viewBuilder.Append("tivityPlan_ActivityRate2, T1.tblActivityPlan_ActivityRate3, T1.tblActivityPlan_A")
            viewBuilder.Append("ctivityRate4, T1.tblActivityPlan_Notes, T1.tblActivityPlan_YearGroup, T1.tblActi")
            viewBuilder.Append("vityPlan_GroupID, T1.tblActivityPlan_Allowance, T1.tblActivityPlan_PupilActivity")
            ' This last fragment closes the constructor call and holds the whole inner SELECT. Its
            ' 24 aliases must match the 24 constructor arguments one for one, and an alias present
            ' on only one side makes the view invalid.
            viewBuilder.Append(", T1.tblActivityPlan_CourseModuleID, T1.tblActivityPlan_AutoDiarise)
    FROM (
        SELECT 
            T.ActivityPlan AS tblActivityPlan_ActivityPlan, 
            T.CustomerContactID AS tblActivityPlan_CustomerContactID, 
            T.VenueContactID AS tblActivityPlan_VenueContactID, 
            T.ActivityPlanDsc AS tblActivityPlan_ActivityPlanDsc, 
            T.ChargeBasis AS tblActivityPlan_ChargeBasis, 
            T.StartDate AS tblActivityPlan_StartDate, 
            T.EndDate AS tblActivityPlan_EndDate, 
            T.ProvisionType AS tblActivityPlan_ProvisionType, 
            T.BillingType AS tblActivityPlan_BillingType, 
            T.Activity AS tblActivityPlan_Activity, 
            T.PublishOnLine AS tblActivityPlan_PublishOnLine, 
            T.Frequency AS tblActivityPlan_Frequency, 
            T.CustomerOrderNo AS tblActivityPlan_CustomerOrderNo, 
            T.ActivityRate1 AS tblActivityPlan_ActivityRate1, 
            T.ActivityRate2 AS tblActivityPlan_ActivityRate2, 
            T.ActivityRate3 AS tblActivityPlan_ActivityRate3, 
            T.ActivityRate4 AS tblActivityPlan_ActivityRate4, 
            T.Notes AS tblActivityPlan_Notes, 
            T.YearGroup AS tblActivityPlan_YearGroup, 
            T.GroupID AS tblActivityPlan_GroupID, 
            T.Allowance AS tblActivityPlan_Allowance, 
            T.PupilActivity AS tblActivityPlan_PupilActivity, 
            T.CourseModuleID AS tblActivityPlan_CourseModuleID, 
            T.AutoDiarise AS tblActivityPlan_AutoDiarise, 
            True AS _from0
        FROM Entities.tblActivityPlans AS T
    ) AS T1")
            
            ' The key is the store set name. It is paired with the text only after every fragment
            ' has been appended.
            query = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityPlan", viewBuilder.ToString)
            
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityRateCharge, covering 23 columns: five single columns, then
        ''' nine Range and Charge pairs. It is built from fragments like GetView6, but here the
        ''' splits also fall inside the inner SELECT.
        ''' </summary>
        Private Function GetView7() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' Initial capacity only, as in GetView6. The appended text may exceed it without any
            ' effect on the result.
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2591)
            viewBuilder.Append("
    SELECT VALUE -- Constructing tblActivityRateCharge
        [Models.Store.tblActivityRateCharge](T1.tblActivityRateCharge_ActivityRateCharge, T1.tblActivi")
            ' The constructor list interleaves the bands as Band1Range, Band1Charge, Band2Range
            ' and so on up to Band9Charge. That positional order is what must match the store
            ' type's property order.
            viewBuilder.Append("tyRateCharge_ActivityRate, T1.tblActivityRateCharge_DDRate, T1.tblActivityRateCh")
            viewBuilder.Append("arge_EffectiveDate, T1.tblActivityRateCharge_Funding, T1.tblActivityRateCharge_B")
            viewBuilder.Append("and1Range, T1.tblActivityRateCharge_Band1Charge, T1.tblActivityRateCharge_Band2R")
            viewBuilder.Append("ange, T1.tblActivityRateCharge_Band2Charge, T1.tblActivityRateCharge_Band3Range,")
            viewBuilder.Append(" T1.tblActivityRateCharge_Band3Charge, T1.tblActivityRateCharge_Band4Range, T1.t")
            viewBuilder.Append("blActivityRateCharge_Band4Charge, T1.tblActivityRateCharge_Band5Range, T1.tblAct")
            viewBuilder.Append("ivityRateCharge_Band5Charge, T1.tblActivityRateCharge_Band6Range, T1.tblActivity")
            viewBuilder.Append("RateCharge_Band6Charge, T1.tblActivityRateCharge_Band7Range, T1.tblActivityRateC")
            viewBuilder.Append("harge_Band7Charge, T1.tblActivityRateCharge_Band8Range, T1.tblActivityRateCharge")
            viewBuilder.Append("_Band8Charge, T1.tblActivityRateCharge_Band9Range, T1.tblActivityRateCharge_Band")
            ' This fragment closes the constructor list with Band9Charge) and opens the inner
            ' SELECT, cutting the first alias after tblAc. The alias resumes as
            ' tivityRateCharge_ActivityRateCharge in the next Append.
            viewBuilder.Append("9Charge)
    FROM (
        SELECT 
            T.ActivityRateCharge AS tblAc")
            ' Line breaks and indentation inside fragments are part of the text. Entity SQL
            ' ignores whitespace between tokens, but a break added inside an identifier would
            ' split it into two tokens.
            viewBuilder.Append("tivityRateCharge_ActivityRateCharge, 
            T.ActivityRate AS tblActivityRateCharge_ActivityRate, 
            T.DDRate AS tblActivityRateCharge_DDRate, 
            T.EffectiveDate AS tblActivityRateCharge_EffectiveDate, 
            T.Funding AS tblActivityRateCharge_Funding, 
            T.Band1Range AS t")
            ' The inner SELECT lists the bands in the same interleaved order as the constructor.
            ' Because the constructor refers to them by alias, only the constructor list's order
            ' affects which property gets which value.
            viewBuilder.Append("blActivityRateCharge_Band1Range, 
            T.Band1Charge AS tblActivityRateC")
            viewBuilder.Append("harge_Band1Charge, 
            T.Band2Range AS tblActivityRateCharge_Band2Rang")
            viewBuilder.Append("e, 
            T.Band2Charge AS tblActivityRateCharge_Band2Charge, 
            T.Band3Range AS tblActivityRateCharge_Band3Range, 
            T.Band3Charge")
            viewBuilder.Append(" AS tblActivityRateCharge_Band3Charge, 
            T.Band4Range AS tblActivity")
            viewBuilder.Append("RateCharge_Band4Range, 
            T.Band4Charge AS tblActivityRateCharge_Band")
            viewBuilder.Append("4Charge, 
            T.Band5Range AS tblActivityRateCharge_Band5Range, 
            T.Band5Charge AS tblActivityRateCharge_Band5Charge, 
            T.Band6")
            viewBuilder.Append("Range AS tblActivityRateCharge_Band6Range, 
            T.Band6Charge AS tblAct")
            viewBuilder.Append("ivityRateCharge_Band6Charge, 
            T.Band7Range AS tblActivityRateCharge")
            viewBuilder.Append("_Band7Range, 
            T.Band7Charge AS tblActivityRateCharge_Band7Charge, 
            T")
            ' A split right after the source alias: the previous fragment ends with T and this one
            ' starts with .Band8Range, which join to T.Band8Range.
            viewBuilder.Append(".Band8Range AS tblActivityRateCharge_Band8Range, 
            T.B")
            viewBuilder.Append("and8Charge AS tblActivityRateCharge_Band8Charge, 
            T.Band9Range AS t")
            viewBuilder.Append("blActivityRateCharge_Band9Range, 
            T.Band9Charge AS tblActivityRateC")
            viewBuilder.Append("harge_Band9Charge, 
            True AS _from0
        FROM Entities.tblActivi")
            ' The source set name is split too (Entities.tblActivi plus tyRateCharges), so
            ' searching the source for the full set name will not find it in this function.
            viewBuilder.Append("tyRateCharges AS T
    ) AS T1")
            
            ' The store set name used as the key is never split, unlike the text it is paired
            ' with.
            query = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityRateCharge", viewBuilder.ToString)
            
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityRateRuleResult: eight columns, including BillingPeriod,
        ''' RecordType, RecordID, PupilId and InvoiceId. All are copied with no filter.
        ''' </summary>
        Private Function GetView8() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityRateRuleResult", "
    SELECT VALUE -- Constructing tblActivityRateRuleResult
        [Models.Store.tblActivityRateRuleResult](T1.tblActivityRateRuleResult_ActivityRateRuleResult, T1.tblActivityRateRuleResult_BillingPeriod, T1.tblActivityRateRuleResult_RecordType, T1.tblActivityRateRuleResult_RecordID, T1.tblActivityRateRuleResult_PupilId, T1.tblActivityRateRuleResult_ActivityRateShortDsc, T1.tblActivityRateRuleResult_ActivityRate, T1.tblActivityRateRuleResult_InvoiceId)
    FROM (
        SELECT 
            T.ActivityRateRuleResult AS tblActivityRateRuleResult_ActivityRateRuleResult, 
            T.BillingPeriod AS tblActivityRateRuleResult_BillingPeriod, 
            T.RecordType AS tblActivityRateRuleResult_RecordType, 
            T.RecordID AS tblActivityRateRuleResult_RecordID, 
            T.PupilId AS tblActivityRateRuleResult_PupilId, 
            T.ActivityRateShortDsc AS tblActivityRateRuleResult_ActivityRateShortDsc, 
            T.ActivityRate AS tblActivityRateRuleResult_ActivityRate, 
            T.InvoiceId AS tblActivityRateRuleResult_InvoiceId, 
            True AS _from0
        FROM Entities.tblActivityRateRuleResults AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblActivityType. At two columns it is the smallest view here, following
        ''' the same inner-SELECT and constructor pattern.
        ''' </summary>
        Private Function GetView9() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblActivityType", "
    SELECT VALUE -- Constructing tblActivityType
        [Models.Store.tblActivityType](T1.tblActivityType_ActivityType, T1.tblActivityType_ActivityTypeDsc)
    FROM (
        SELECT 
            T.ActivityType AS tblActivityType_ActivityType, 
            T.ActivityTypeDsc AS tblActivityType_ActivityTypeDsc, 
            True AS _from0
        FROM Entities.tblActivityTypes AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblAllocHours. Unlike the other sets, the conceptual name is not
        ''' pluralised, so Entities.tblAllocHours and the store key share the same table name.
        ''' </summary>
        Private Function GetView10() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor takes the four BandNRange values first and then the four BandNAmount
            ' values. This grouping differs from GetView7's interleaved Range and Charge pairs, so
            ' bands must not be reordered by analogy with that view.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAllocHours", "
    SELECT VALUE -- Constructing tblAllocHours
        [Models.Store.tblAllocHours](T1.tblAllocHours_AllocHoursPlan, T1.tblAllocHours_AllocHoursPlanDsc, T1.tblAllocHours_Band1Range, T1.tblAllocHours_Band2Range, T1.tblAllocHours_Band3Range, T1.tblAllocHours_Band4Range, T1.tblAllocHours_Band1Amount, T1.tblAllocHours_Band2Amount, T1.tblAllocHours_Band3Amount, T1.tblAllocHours_Band4Amount, T1.tblAllocHours_AmountType, T1.tblAllocHours_ActivityGroup, T1.tblAllocHours_Archive)
    FROM (
        SELECT 
            T.AllocHoursPlan AS tblAllocHours_AllocHoursPlan, 
            T.AllocHoursPlanDsc AS tblAllocHours_AllocHoursPlanDsc, 
            T.Band1Range AS tblAllocHours_Band1Range, 
            T.Band2Range AS tblAllocHours_Band2Range, 
            T.Band3Range AS tblAllocHours_Band3Range, 
            T.Band4Range AS tblAllocHours_Band4Range, 
            T.Band1Amount AS tblAllocHours_Band1Amount, 
            T.Band2Amount AS tblAllocHours_Band2Amount, 
            T.Band3Amount AS tblAllocHours_Band3Amount, 
            T.Band4Amount AS tblAllocHours_Band4Amount, 
            T.AmountType AS tblAllocHours_AmountType, 
            T.ActivityGroup AS tblAllocHours_ActivityGroup, 
            T.Archive AS tblAllocHours_Archive, 
            True AS _from0
        FROM Entities.tblAllocHours AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblArea: three columns (Area, AreaDsc, Archive), read from the plural
        ''' Entities.tblAreas set.
        ''' </summary>
        Private Function GetView11() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblArea", "
    SELECT VALUE -- Constructing tblArea
        [Models.Store.tblArea](T1.tblArea_Area, T1.tblArea_AreaDsc, T1.tblArea_Archive)
    FROM (
        SELECT 
            T.Area AS tblArea_Area, 
            T.AreaDsc AS tblArea_AreaDsc, 
            T.Archive AS tblArea_Archive, 
            True AS _from0
        FROM Entities.tblAreas AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblAssessment: five columns, with NQEQUIV passed through under the same
        ''' name inside the tblAssessment_ alias.
        ''' </summary>
        Private Function GetView12() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAssessment", "
    SELECT VALUE -- Constructing tblAssessment
        [Models.Store.tblAssessment](T1.tblAssessment_Assessment, T1.tblAssessment_AssessmentCode, T1.tblAssessment_AssessmentValue, T1.tblAssessment_NQEQUIV, T1.tblAssessment_Archive)
    FROM (
        SELECT 
            T.Assessment AS tblAssessment_Assessment, 
            T.AssessmentCode AS tblAssessment_AssessmentCode, 
            T.AssessmentValue AS tblAssessment_AssessmentValue, 
            T.NQEQUIV AS tblAssessment_NQEQUIV, 
            T.Archive AS tblAssessment_Archive, 
            True AS _from0
        FROM Entities.tblAssessments AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblAsset: four columns, ending with VATCode, which also appears in
        ''' GetView5 and GetView20.
        ''' </summary>
        Private Function GetView13() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblAsset", "
    SELECT VALUE -- Constructing tblAsset
        [Models.Store.tblAsset](T1.tblAsset_Asset, T1.tblAsset_AssetDsc, T1.tblAsset_Archive, T1.tblAsset_VATCode)
    FROM (
        SELECT 
            T.Asset AS tblAsset_Asset, 
            T.AssetDsc AS tblAsset_AssetDsc, 
            T.Archive AS tblAsset_Archive, 
            T.VATCode AS tblAsset_VATCode, 
            True AS _from0
        FROM Entities.tblAssets AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblBankCharge. The literal is split with &amp; and line continuations,
        ''' and the compiler joins it into a single string.
        ''' </summary>
        Private Function GetView14() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Only the text between quotes counts; the indentation before each continued opening
            ' quote lies outside the literal. For example, "tblBankChar" & "ge_TransValue" yields
            ' tblBankCharge_TransValue, and "S" & "ELECT" yields SELECT. The final & "" appends
            ' nothing.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblBankCharge", "
    SELECT VALUE -- Constructing tblBankCharge
        [Models.Store.tblBankCharge](T1.tblBankCharge_TransID, T1.tblBankCharge_TransDate, T1.tblBankChar"& _ 
                    "ge_TransValue, T1.tblBankCharge_Narrative, T1.tblBankCharge_Bank)
    FROM (
        S"& _ 
                    "ELECT 
            T.TransID AS tblBankCharge_TransID, 
            T.TransDate AS tblBankC"& _ 
                    "harge_TransDate, 
            T.TransValue AS tblBankCharge_TransValue, 
            T.Narrati"& _ 
                    "ve AS tblBankCharge_Narrative, 
            T.Bank AS tblBankCharge_Bank, 
      "& _ 
                    "      True AS _from0
        FROM Entities.tblBankCharges AS T
    ) AS T1"& _ 
                    "")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblBillingPeriod: seven columns, including FromDate, ToDate, PeriodNo
        ''' and PeriodYear, copied unchanged.
        ''' </summary>
        Private Function GetView15() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblBillingPeriod", "
    SELECT VALUE -- Constructing tblBillingPeriod
        [Models.Store.tblBillingPeriod](T1.tblBillingPeriod_BillingPeriod, T1.tblBillingPeriod_BillingPeriodDsc, T1.tblBillingPeriod_BillingType, T1.tblBillingPeriod_FromDate, T1.tblBillingPeriod_ToDate, T1.tblBillingPeriod_PeriodNo, T1.tblBillingPeriod_PeriodYear)
    FROM (
        SELECT 
            T.BillingPeriod AS tblBillingPeriod_BillingPeriod, 
            T.BillingPeriodDsc AS tblBillingPeriod_BillingPeriodDsc, 
            T.BillingType AS tblBillingPeriod_BillingType, 
            T.FromDate AS tblBillingPeriod_FromDate, 
            T.ToDate AS tblBillingPeriod_ToDate, 
            T.PeriodNo AS tblBillingPeriod_PeriodNo, 
            T.PeriodYear AS tblBillingPeriod_PeriodYear, 
            True AS _from0
        FROM Entities.tblBillingPeriods AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblBillingType: nine columns, among them PeriodType, NoOfSessions,
        ''' NoOfMonths, NotifySessionNo and InvoiceSessionNo.
        ''' </summary>
        Private Function GetView16() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblBillingType", "
    SELECT VALUE -- Constructing tblBillingType
        [Models.Store.tblBillingType](T1.tblBillingType_BillingType, T1.tblBillingType_BillingTypeDsc, T1.tblBillingType_PeriodType, T1.tblBillingType_NoOfSessions, T1.tblBillingType_NoOfMonths, T1.tblBillingType_NotifySessionNo, T1.tblBillingType_InvoiceSessionNo, T1.tblBillingType_ProvisionType, T1.tblBillingType_Archive)
    FROM (
        SELECT 
            T.BillingType AS tblBillingType_BillingType, 
            T.BillingTypeDsc AS tblBillingType_BillingTypeDsc, 
            T.PeriodType AS tblBillingType_PeriodType, 
            T.NoOfSessions AS tblBillingType_NoOfSessions, 
            T.NoOfMonths AS tblBillingType_NoOfMonths, 
            T.NotifySessionNo AS tblBillingType_NotifySessionNo, 
            T.InvoiceSessionNo AS tblBillingType_InvoiceSessionNo, 
            T.ProvisionType AS tblBillingType_ProvisionType, 
            T.Archive AS tblBillingType_Archive, 
            True AS _from0
        FROM Entities.tblBillingTypes AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblBusinessType, with the same three-column shape as GetView4:
        ''' identifier, its Dsc column and Archive.
        ''' </summary>
        Private Function GetView17() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblBusinessType", "
    SELECT VALUE -- Constructing tblBusinessType
        [Models.Store.tblBusinessType](T1.tblBusinessType_BusinessType, T1.tblBusinessType_BusinessTypeDsc, T1.tblBusinessType_Archive)
    FROM (
        SELECT 
            T.BusinessType AS tblBusinessType_BusinessType, 
            T.BusinessTypeDsc AS tblBusinessType_BusinessTypeDsc, 
            T.Archive AS tblBusinessType_Archive, 
            True AS _from0
        FROM Entities.tblBusinessTypes AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblCalendarExcludeDate: six columns, including ContactID, ProvisionType,
        ''' IsGlobal and GroupID.
        ''' </summary>
        Private Function GetView18() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Split with & continuations like GetView14. The splits also fall inside identifiers
            ' and the flag alias: "True AS _from" & "0" yields _from0, and "Cale" &
            ' "ndarExcludeDate" yields CalendarExcludeDate.
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblCalendarExcludeDate", "
    SELECT VALUE -- Constructing tblCalendarExcludeDate
        [Models.Store.tblCalendarExcludeDate](T1"& _ 
                    ".tblCalendarExcludeDate_CalendarExcludeDate, T1.tblCalendarExcludeDate_ContactID,"& _ 
                    " T1.tblCalendarExcludeDate_FromDate, T1.tblCalendarExcludeDate_ProvisionType, T1."& _ 
                    "tblCalendarExcludeDate_IsGlobal, T1.tblCalendarExcludeDate_GroupID)
    FROM (
   "& _ 
                    "     SELECT 
            T.CalendarExcludeDate AS tblCalendarExcludeDate_Cale"& _ 
                    "ndarExcludeDate, 
            T.ContactID AS tblCalendarExcludeDate_ContactID, 
 "& _ 
                    "           T.FromDate AS tblCalendarExcludeDate_FromDate, 
            T.ProvisionType AS "& _ 
                    "tblCalendarExcludeDate_ProvisionType, 
            T.IsGlobal AS tblCalendarExcludeDate"& _ 
                    "_IsGlobal, 
            T.GroupID AS tblCalendarExcludeDate_GroupID, 
            True AS _from"& _ 
                    "0
        FROM Entities.tblCalendarExcludeDates AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblCash. The conceptual set is Entities.tblCashes, so its plural form
        ''' differs from the simple added s used elsewhere.
        ''' </summary>
        Private Function GetView19() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblCash", "
    SELECT VALUE -- Constructing tblCash
        [Models.Store.tblCash](T1.tblCash_Cash, T1.tblCash_CashName, T1.tblCash_Archive)
    FROM (
        SELECT 
            T.Cash AS tblCash_Cash, 
            T.CashName AS tblCash_CashName, 
            T.Archive AS tblCash_Archive, 
            True AS _from0
        FROM Entities.tblCashes AS T
    ) AS T1")
            Return query
        End Function
        
        ''' <summary>
        ''' Update view for tblCashPaid: eleven columns, including GoodsValue, VATValue, VATRate and
        ''' VATCode, each copied as is. No VAT figure is derived in the view.
        ''' </summary>
        Private Function GetView20() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim query As System.Collections.Generic.KeyValuePair(Of String, String) = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblCashPaid", "
    SELECT VALUE -- Constructing tblCashPaid
        [Models.Store.tblCashPaid](T1.tblCashPaid_TransID, T1.tblCashPaid_TransDate, T1.tblCashPaid_AccountType, T1.tblCashPaid_AccountNo, T1.tblCashPaid_GoodsValue, T1.tblCashPaid_VATValue, T1.tblCashPaid_VATRate, T1.tblCashPaid_Cash, T1.tblCashPaid_Department, T1.tblCashPaid_VATCode, T1.tblCashPaid_Narrative)
    FROM (
        SELECT 
            T.TransID AS tblCashPaid_TransID, 
            T.TransDate AS tblCashPaid_TransDate, 
            T.AccountType AS tblCashPaid_AccountType, 
            T.AccountNo AS tblCashPaid_AccountNo, 
            T.GoodsValue AS tblCashPaid_GoodsValue, 
            T.VATValue AS tblCashPaid_VATValue, 
            T.VATRate AS tblCashPaid_VATRate, 
            T.Cash AS tblCashPaid_Cash, 
            T.Department AS tblCashPaid_Department, 
            T.VATCode AS tblCashPaid_VATCode, 
            T.Narrative AS tblCashPaid_Narrative, 
            True AS _from0
        FROM Entities.tblCashPaids AS T
    ) AS T1")
            Return query
        End Function
    End Class
    
End Namespace
