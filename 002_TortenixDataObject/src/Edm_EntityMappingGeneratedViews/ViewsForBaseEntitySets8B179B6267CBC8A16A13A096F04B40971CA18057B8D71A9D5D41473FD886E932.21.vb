' Supplies Entity SQL view definitions as key/value pairs. Each key names an entity set in one
' container, and each value is a query that builds that set's rows from the matching set in the
' other container. Views keyed by ModelsStoreContainer read the Entities sets and construct
' Models.Store types; views keyed by Entities read ModelsStoreContainer and construct Models
' types, so most tables here appear as a mirrored pair. Every query has the same shape: an inner
' SELECT renames each source column to an entity_column alias and adds a constant True column
' named _from0, and an outer SELECT VALUE passes the aliases by position to the target type's
' constructor. The functions share no state and can be called in any order.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Mapping
Imports System.Data.Metadata.Edm
Imports System.Collections.Generic
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Builds the view for Entities.tblOnlineApplicationLineConsents by appending short fixed
        ''' fragments to one StringBuilder, then returns the text keyed by that set name. The rows
        ''' come from ModelsStoreContainer.tblOnlineApplicationLineConsent and become
        ''' Models.tblOnlineApplicationLineConsent entities. The fragments cut identifiers and
        ''' keywords at arbitrary points, so the query is valid only when every Append runs in the
        ''' order written.
        ''' </summary>
        Private Function GetView507() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 5978 is only the starting capacity. If the appended text grows longer, StringBuilder
            ' enlarges its buffer on its own, so editing the query cannot overflow it; the only
            ' cost is an extra reallocation.
            Dim eSqlBuilder As StringBuilder = New StringBuilder(5978)
            ' ChrW(13) followed by ChrW(10) is a carriage return and line feed. The one after the
            ' Constructing remark matters: a double dash starts an Entity SQL comment that runs to
            ' the end of the line, so without that break the constructor and FROM clause would be
            ' commented out. The trailing [Mo joins with dels. in the next Append to give
            ' [Models.tblOnlineApplicationLineConsent].
            eSqlBuilder.Append(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    SELECT VALUE -- Constructing tblOnlineApplicationLineConsents"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Mo")
            ' Starts the constructor argument list. Each T1.X refers to an alias defined in the
            ' inner SELECT below. Arguments are matched to the type's properties by position, not
            ' by name, so their order must follow the property order of
            ' Models.tblOnlineApplicationLineConsent.
            eSqlBuilder.Append("dels.tblOnlineApplicationLineConsent](T1.tblOnlineApplicationLineConsent_OnlineA")
            eSqlBuilder.Append("pplicationLineConsent, T1.tblOnlineApplicationLineConsent_CapableOfSwimming, T1.")
            eSqlBuilder.Append("tblOnlineApplicationLineConsent_EmergencyHomeTelNo, T1.tblOnlineApplicationLineC")
            ' Argument names cross fragment boundaries, as with EmergencyMobileTel ending this
            ' Append and No starting the next. Adding or removing a column therefore means editing
            ' text across two adjacent calls.
            eSqlBuilder.Append("onsent_EmergencyWorkTelNo, T1.tblOnlineApplicationLineConsent_EmergencyMobileTel")
            eSqlBuilder.Append("No, T1.tblOnlineApplicationLineConsent_EmergencyAddress, T1.tblOnlineApplication")
            eSqlBuilder.Append("LineConsent_AlternateEmergencyTelNo, T1.tblOnlineApplicationLineConsent_Alternat")
            eSqlBuilder.Append("eEmergencyAddress, T1.tblOnlineApplicationLineConsent_MedicalCardNumber, T1.tblO")
            eSqlBuilder.Append("nlineApplicationLineConsent_FamilyDoctor, T1.tblOnlineApplicationLineConsent_Med")
            ' The medical columns follow the same T1 alias pattern. A name listed here but not
            ' defined as an alias in the inner SELECT would leave the reference unresolved and
            ' make the whole query invalid.
            eSqlBuilder.Append("icalAsthma, T1.tblOnlineApplicationLineConsent_MedicalChestProblems, T1.tblOnlin")
            eSqlBuilder.Append("eApplicationLineConsent_MedicalFainting, T1.tblOnlineApplicationLineConsent_Medi")
            eSqlBuilder.Append("calHeartTrouble, T1.tblOnlineApplicationLineConsent_MedicalTuberculosis, T1.tblO")
            eSqlBuilder.Append("nlineApplicationLineConsent_MedicalBronchitis, T1.tblOnlineApplicationLineConsen")
            eSqlBuilder.Append("t_MedicalDiabetes, T1.tblOnlineApplicationLineConsent_MedicalMigraine, T1.tblOnl")
            eSqlBuilder.Append("ineApplicationLineConsent_MedicalRaisedBloodPressure, T1.tblOnlineApplicationLin")
            eSqlBuilder.Append("eConsent_MedicalDetails, T1.tblOnlineApplicationLineConsent_MedicalEpilepsy, T1.")
            eSqlBuilder.Append("tblOnlineApplicationLineConsent_MedicalEpilepsySyndrome, T1.tblOnlineApplication")
            eSqlBuilder.Append("LineConsent_MedicalEpilepsySeizurePattern, T1.tblOnlineApplicationLineConsent_Me")
            eSqlBuilder.Append("dicalAnyOtherCondition, T1.tblOnlineApplicationLineConsent_MedicalAnyOtherCondit")
            eSqlBuilder.Append("ionDetails, T1.tblOnlineApplicationLineConsent_MedicalAllergy, T1.tblOnlineAppli")
            eSqlBuilder.Append("cationLineConsent_MedicalAllergyDetails, T1.tblOnlineApplicationLineConsent_Medi")
            eSqlBuilder.Append("calPoliomyelitisImmunised, T1.tblOnlineApplicationLineConsent_MedicalTetanusImmu")
            eSqlBuilder.Append("nised, T1.tblOnlineApplicationLineConsent_MedicalTetanusImmunisedDate, T1.tblOnl")
            eSqlBuilder.Append("ineApplicationLineConsent_MedicalRegularMedicine, T1.tblOnlineApplicationLineCon")
            eSqlBuilder.Append("sent_MedicalRegularMedicineDetails, T1.tblOnlineApplicationLineConsent_MedicalCo")
            eSqlBuilder.Append("ntagiousContact, T1.tblOnlineApplicationLineConsent_MedicalContagiousContactDeta")
            eSqlBuilder.Append("ils, T1.tblOnlineApplicationLineConsent_MedicalSpecialDietaryNeeds, T1.tblOnline")
            eSqlBuilder.Append("ApplicationLineConsent_MedicalChildcareNeeds, T1.tblOnlineApplicationLineConsent")
            ' Closes the constructor call and opens the inner query. Its subquery is named T1 only
            ' at the very end of the text, which is what the T1 prefixes above refer to; T inside
            ' it names the raw store rows.
            eSqlBuilder.Append("_MedicalAdditionalInformation)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Onlin")
            ' From here each source column T.X is renamed to tblOnlineApplicationLineConsent_X.
            ' For example, T.CapableOfSwimming becomes
            ' tblOnlineApplicationLineConsent_CapableOfSwimming, which the outer query reads back
            ' as its second argument.
            eSqlBuilder.Append("eApplicationLineConsent AS tblOnlineApplicationLineConsent_OnlineApplicationLine")
            eSqlBuilder.Append("Consent, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CapableOfSwimming AS tblOnlineApplicationLineConsent_Ca")
            eSqlBuilder.Append("pableOfSwimming, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EmergencyHomeTelNo AS tblOnlineApplicationLineC")
            eSqlBuilder.Append("onsent_EmergencyHomeTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EmergencyWorkTelNo AS tblOnlineApplic")
            eSqlBuilder.Append("ationLineConsent_EmergencyWorkTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EmergencyMobileTelNo AS tbl")
            eSqlBuilder.Append("OnlineApplicationLineConsent_EmergencyMobileTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EmergencyAddr")
            eSqlBuilder.Append("ess AS tblOnlineApplicationLineConsent_EmergencyAddress, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Alterna")
            ' Some fragments end with a lone space and the next begins with more spaces, so one
            ' line's indentation is spread over two calls. Entity SQL ignores this whitespace, so
            ' it affects only how the returned text reads.
            eSqlBuilder.Append("teEmergencyTelNo AS tblOnlineApplicationLineConsent_AlternateEmergencyTelNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            eSqlBuilder.Append("           T.AlternateEmergencyAddress AS tblOnlineApplicationLineConsent_Altern")
            eSqlBuilder.Append("ateEmergencyAddress, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalCardNumber AS tblOnlineApplicationLi")
            eSqlBuilder.Append("neConsent_MedicalCardNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FamilyDoctor AS tblOnlineApplicatio")
            eSqlBuilder.Append("nLineConsent_FamilyDoctor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalAsthma AS tblOnlineApplication")
            eSqlBuilder.Append("LineConsent_MedicalAsthma, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalChestProblems AS tblOnlineAppl")
            eSqlBuilder.Append("icationLineConsent_MedicalChestProblems, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalFainting AS tblO")
            eSqlBuilder.Append("nlineApplicationLineConsent_MedicalFainting, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalHeartTrouble")
            eSqlBuilder.Append(" AS tblOnlineApplicationLineConsent_MedicalHeartTrouble, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Medical")
            eSqlBuilder.Append("Tuberculosis AS tblOnlineApplicationLineConsent_MedicalTuberculosis, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"         ")
            eSqlBuilder.Append("   T.MedicalBronchitis AS tblOnlineApplicationLineConsent_MedicalBronchitis, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            eSqlBuilder.Append("           T.MedicalDiabetes AS tblOnlineApplicationLineConsent_MedicalDiabetes,")
            eSqlBuilder.Append(" "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalMigraine AS tblOnlineApplicationLineConsent_MedicalMigra")
            eSqlBuilder.Append("ine, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalRaisedBloodPressure AS tblOnlineApplicationLineConse")
            eSqlBuilder.Append("nt_MedicalRaisedBloodPressure, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalDetails AS tblOnlineApplic")
            eSqlBuilder.Append("ationLineConsent_MedicalDetails, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalEpilepsy AS tblOnlineApp")
            eSqlBuilder.Append("licationLineConsent_MedicalEpilepsy, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalEpilepsySyndrome AS ")
            eSqlBuilder.Append("tblOnlineApplicationLineConsent_MedicalEpilepsySyndrome, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Medical")
            ' This alias spans two fragments, MedicalEpilepsySeizure here and Pattern in the next
            ' call. A typo at either end would break the name that the T1 reference above expects.
            eSqlBuilder.Append("EpilepsySeizurePattern AS tblOnlineApplicationLineConsent_MedicalEpilepsySeizure")
            eSqlBuilder.Append("Pattern, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalAnyOtherCondition AS tblOnlineApplicationLineCon")
            eSqlBuilder.Append("sent_MedicalAnyOtherCondition, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalAnyOtherConditionDetails A")
            eSqlBuilder.Append("S tblOnlineApplicationLineConsent_MedicalAnyOtherConditionDetails, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"           ")
            eSqlBuilder.Append(" T.MedicalAllergy AS tblOnlineApplicationLineConsent_MedicalAllergy, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"         ")
            eSqlBuilder.Append("   T.MedicalAllergyDetails AS tblOnlineApplicationLineConsent_MedicalAllergyDeta")
            eSqlBuilder.Append("ils, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalPoliomyelitisImmunised AS tblOnlineApplicationLineCo")
            eSqlBuilder.Append("nsent_MedicalPoliomyelitisImmunised, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalTetanusImmunised AS ")
            eSqlBuilder.Append("tblOnlineApplicationLineConsent_MedicalTetanusImmunised, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Medical")
            eSqlBuilder.Append("TetanusImmunisedDate AS tblOnlineApplicationLineConsent_MedicalTetanusImmunisedD")
            eSqlBuilder.Append("ate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalRegularMedicine AS tblOnlineApplicationLineConsent_M")
            eSqlBuilder.Append("edicalRegularMedicine, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalRegularMedicineDetails AS tblOnlin")
            eSqlBuilder.Append("eApplicationLineConsent_MedicalRegularMedicineDetails, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalCo")
            eSqlBuilder.Append("ntagiousContact AS tblOnlineApplicationLineConsent_MedicalContagiousContact, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            eSqlBuilder.Append("           T.MedicalContagiousContactDetails AS tblOnlineApplicationLineConsent_")
            eSqlBuilder.Append("MedicalContagiousContactDetails, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.MedicalSpecialDietaryNeeds AS t")
            eSqlBuilder.Append("blOnlineApplicationLineConsent_MedicalSpecialDietaryNeeds, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Medic")
            eSqlBuilder.Append("alChildcareNeeds AS tblOnlineApplicationLineConsent_MedicalChildcareNeeds, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"   ")
            eSqlBuilder.Append("         T.MedicalAdditionalInformation AS tblOnlineApplicationLineConsent_Medic")
            ' After the last renamed column, the inner SELECT adds True AS _from0, a constant on
            ' every row. The outer constructor does not take it, so it never reaches the built
            ' entity.
            eSqlBuilder.Append("alAdditionalInformation, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM ModelsStoreC")
            ' The source is the store set, with no WHERE clause, so every store row yields one
            ' entity. The closing ) AS T1 binds the name used throughout the outer SELECT.
            eSqlBuilder.Append("ontainer.tblOnlineApplicationLineConsent AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' The key must spell the conceptual entity set exactly, container prefix included,
            ' because it identifies which set the returned query describes.
            Return New KeyValuePair(Of String, String)("Entities.tblOnlineApplicationLineConsents", eSqlBuilder.ToString)
        End Function
        
        ''' <summary>
        ''' Builds rows of the store set ModelsStoreContainer.tblShare from Entities.tblShares, the
        ''' reverse of GetView509. Share, ShareDsc and Archive pass straight through under tblShare_
        ''' aliases, so an entity with a given ShareDsc yields a store row holding the same value.
        ''' </summary>
        Private Function GetView508() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' A single literal is enough because the query is short. The line break inside it
            ' after the Constructing remark ends the Entity SQL comment, and the rest of the query
            ' is parsed only because that break is there.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblShare", "
    SELECT VALUE -- Constructing tblShare
        [Models.Store.tblShare](T1.tblShare_Share, T1.tblShare_ShareDsc, T1.tblShare_Archive)
    FROM (
        SELECT 
            T.Share AS tblShare_Share, 
            T.ShareDsc AS tblShare_ShareDsc, 
            T.Archive AS tblShare_Archive, 
            True AS _from0
        FROM Entities.tblShares AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Mirror of GetView508: builds Models.tblShare entities for Entities.tblShares from
        ''' ModelsStoreContainer.tblShare with the same aliases. A column renamed on one side needs
        ''' the same change in both functions.
        ''' </summary>
        Private Function GetView509() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Arguments are positional: tblShare_Share goes first, tblShare_ShareDsc second and
            ' tblShare_Archive third, matching the property order of Models.tblShare.
            Return New KeyValuePair(Of String, String)("Entities.tblShares", "
    SELECT VALUE -- Constructing tblShares
        [Models.tblShare](T1.tblShare_Share, T1.tblShare_ShareDsc, T1.tblShare_Archive)
    FROM (
        SELECT 
            T.Share AS tblShare_Share, 
            T.ShareDsc AS tblShare_ShareDsc, 
            T.Archive AS tblShare_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblShare AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store-side view for tblUpdateLogBatch, filled from Entities.tblUpdateLogBatches.
        ''' UpdateLogBatchID, UserID, LogDate and ExecutionTime carry over one to one; GetView511
        ''' reads in the other direction.
        ''' </summary>
        Private Function GetView510() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key uses the singular store set name, while FROM uses the plural conceptual
            ' name. Swapping them would point the query at a set in the wrong container.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUpdateLogBatch", "
    SELECT VALUE -- Constructing tblUpdateLogBatch
        [Models.Store.tblUpdateLogBatch](T1.tblUpdateLogBatch_UpdateLogBatchID, T1.tblUpdateLogBatch_UserID, T1.tblUpdateLogBatch_LogDate, T1.tblUpdateLogBatch_ExecutionTime)
    FROM (
        SELECT 
            T.UpdateLogBatchID AS tblUpdateLogBatch_UpdateLogBatchID, 
            T.UserID AS tblUpdateLogBatch_UserID, 
            T.LogDate AS tblUpdateLogBatch_LogDate, 
            T.ExecutionTime AS tblUpdateLogBatch_ExecutionTime, 
            True AS _from0
        FROM Entities.tblUpdateLogBatches AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Builds Models.tblUpdateLogBatch entities for Entities.tblUpdateLogBatches from the store
        ''' table, with no filter or join. Each store row therefore produces exactly one entity with
        ''' the same four values.
        ''' </summary>
        Private Function GetView511() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The tblUpdateLogBatch_ alias prefix is singular in both queries of the pair, so the
            ' alias names, unlike the set names, are identical here and in GetView510.
            Return New KeyValuePair(Of String, String)("Entities.tblUpdateLogBatches", "
    SELECT VALUE -- Constructing tblUpdateLogBatches
        [Models.tblUpdateLogBatch](T1.tblUpdateLogBatch_UpdateLogBatchID, T1.tblUpdateLogBatch_UserID, T1.tblUpdateLogBatch_LogDate, T1.tblUpdateLogBatch_ExecutionTime)
    FROM (
        SELECT 
            T.UpdateLogBatchID AS tblUpdateLogBatch_UpdateLogBatchID, 
            T.UserID AS tblUpdateLogBatch_UserID, 
            T.LogDate AS tblUpdateLogBatch_LogDate, 
            T.ExecutionTime AS tblUpdateLogBatch_ExecutionTime, 
            True AS _from0
        FROM ModelsStoreContainer.tblUpdateLogBatch AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store-side view for tblUpdateLogBatchItem. UpdateLogBatchID is copied as a plain value
        ''' like the other three columns, and no join to tblUpdateLogBatch appears in this query.
        ''' </summary>
        Private Function GetView512() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner SELECT lists columns in constructor order, but only the outer argument
            ' order matters. The inner columns are read by alias, so reordering them would not
            ' change the result.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUpdateLogBatchItem", "
    SELECT VALUE -- Constructing tblUpdateLogBatchItem
        [Models.Store.tblUpdateLogBatchItem](T1.tblUpdateLogBatchItem_UpdateLogBatchItemID, T1.tblUpdateLogBatchItem_UpdateLogBatchID, T1.tblUpdateLogBatchItem_CommandNo, T1.tblUpdateLogBatchItem_CommandText)
    FROM (
        SELECT 
            T.UpdateLogBatchItemID AS tblUpdateLogBatchItem_UpdateLogBatchItemID, 
            T.UpdateLogBatchID AS tblUpdateLogBatchItem_UpdateLogBatchID, 
            T.CommandNo AS tblUpdateLogBatchItem_CommandNo, 
            T.CommandText AS tblUpdateLogBatchItem_CommandText, 
            True AS _from0
        FROM Entities.tblUpdateLogBatchItems AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Reverse of GetView512: constructs Models.tblUpdateLogBatchItem from
        ''' ModelsStoreContainer.tblUpdateLogBatchItem, with CommandNo and CommandText passed
        ''' through unchanged.
        ''' </summary>
        Private Function GetView513() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The outer query reads T1 by alias. Renaming a source column only touches the T.X
            ' part of its line, but renaming an alias means changing it in both the inner SELECT
            ' and the constructor list.
            Return New KeyValuePair(Of String, String)("Entities.tblUpdateLogBatchItems", "
    SELECT VALUE -- Constructing tblUpdateLogBatchItems
        [Models.tblUpdateLogBatchItem](T1.tblUpdateLogBatchItem_UpdateLogBatchItemID, T1.tblUpdateLogBatchItem_UpdateLogBatchID, T1.tblUpdateLogBatchItem_CommandNo, T1.tblUpdateLogBatchItem_CommandText)
    FROM (
        SELECT 
            T.UpdateLogBatchItemID AS tblUpdateLogBatchItem_UpdateLogBatchItemID, 
            T.UpdateLogBatchID AS tblUpdateLogBatchItem_UpdateLogBatchID, 
            T.CommandNo AS tblUpdateLogBatchItem_CommandNo, 
            T.CommandText AS tblUpdateLogBatchItem_CommandText, 
            True AS _from0
        FROM ModelsStoreContainer.tblUpdateLogBatchItem AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' First of the user data store views. The Bit, Int, Real, SmallDateTime and Text tables
        ''' share one layout (identifier, UserField, KeyValue, UserData) and differ only in type
        ''' name and alias prefix.
        ''' </summary>
        Private Function GetView514() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The identifier column is named UserDataBit after the table, so its alias reads
            ' tblUserDataBit_UserDataBit. GetView523 reads the same four columns back from the
            ' store set.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataBit", "
    SELECT VALUE -- Constructing tblUserDataBit
        [Models.Store.tblUserDataBit](T1.tblUserDataBit_UserDataBit, T1.tblUserDataBit_UserField, T1.tblUserDataBit_KeyValue, T1.tblUserDataBit_UserData)
    FROM (
        SELECT 
            T.UserDataBit AS tblUserDataBit_UserDataBit, 
            T.UserField AS tblUserDataBit_UserField, 
            T.KeyValue AS tblUserDataBit_KeyValue, 
            T.UserData AS tblUserDataBit_UserData, 
            True AS _from0
        FROM Entities.tblUserDataBits AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Same layout as GetView514 under the Int prefix; GetView524 is its counterpart in the
        ''' other direction.
        ''' </summary>
        Private Function GetView515() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' UserData goes through unchanged. The query only renames columns and applies no cast,
            ' so a value read from Entities.tblUserDataInts lands in the store row as it is.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataInt", "
    SELECT VALUE -- Constructing tblUserDataInt
        [Models.Store.tblUserDataInt](T1.tblUserDataInt_UserDataInt, T1.tblUserDataInt_UserField, T1.tblUserDataInt_KeyValue, T1.tblUserDataInt_UserData)
    FROM (
        SELECT 
            T.UserDataInt AS tblUserDataInt_UserDataInt, 
            T.UserField AS tblUserDataInt_UserField, 
            T.KeyValue AS tblUserDataInt_KeyValue, 
            T.UserData AS tblUserDataInt_UserData, 
            True AS _from0
        FROM Entities.tblUserDataInts AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserDataReal, with the same four-column shape; paired with GetView525.
        ''' </summary>
        Private Function GetView516() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' With no WHERE clause, every entity in Entities.tblUserDataReals maps to a store row,
            ' including any whose UserData is null.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataReal", "
    SELECT VALUE -- Constructing tblUserDataReal
        [Models.Store.tblUserDataReal](T1.tblUserDataReal_UserDataReal, T1.tblUserDataReal_UserField, T1.tblUserDataReal_KeyValue, T1.tblUserDataReal_UserData)
    FROM (
        SELECT 
            T.UserDataReal AS tblUserDataReal_UserDataReal, 
            T.UserField AS tblUserDataReal_UserField, 
            T.KeyValue AS tblUserDataReal_KeyValue, 
            T.UserData AS tblUserDataReal_UserData, 
            True AS _from0
        FROM Entities.tblUserDataReals AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserDataSmallDateTime, paired with GetView526. The alias prefix is the
        ''' full table name, giving tblUserDataSmallDateTime_UserDataSmallDateTime for the
        ''' identifier column.
        ''' </summary>
        Private Function GetView517() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Text after the double dash is an Entity SQL comment, so "Constructing
            ' tblUserDataSmallDateTime" is ignored by the parser and may change freely, unlike the
            ' aliases and set names.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataSmallDateTime", "
    SELECT VALUE -- Constructing tblUserDataSmallDateTime
        [Models.Store.tblUserDataSmallDateTime](T1.tblUserDataSmallDateTime_UserDataSmallDateTime, T1.tblUserDataSmallDateTime_UserField, T1.tblUserDataSmallDateTime_KeyValue, T1.tblUserDataSmallDateTime_UserData)
    FROM (
        SELECT 
            T.UserDataSmallDateTime AS tblUserDataSmallDateTime_UserDataSmallDateTime, 
            T.UserField AS tblUserDataSmallDateTime_UserField, 
            T.KeyValue AS tblUserDataSmallDateTime_KeyValue, 
            T.UserData AS tblUserDataSmallDateTime_UserData, 
            True AS _from0
        FROM Entities.tblUserDataSmallDateTimes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserDataText, the last of the five same-shaped value tables;
        ''' GetView527 mirrors it.
        ''' </summary>
        Private Function GetView518() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Text values are copied as they are: the query does no trimming, conversion or length
            ' check.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataText", "
    SELECT VALUE -- Constructing tblUserDataText
        [Models.Store.tblUserDataText](T1.tblUserDataText_UserDataText, T1.tblUserDataText_UserField, T1.tblUserDataText_KeyValue, T1.tblUserDataText_UserData)
    FROM (
        SELECT 
            T.UserDataText AS tblUserDataText_UserDataText, 
            T.UserField AS tblUserDataText_UserField, 
            T.KeyValue AS tblUserDataText_KeyValue, 
            T.UserData AS tblUserDataText_UserData, 
            True AS _from0
        FROM Entities.tblUserDataTexts AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserDataValueList, which differs from the other user data views. Its
        ''' columns end in ID (UserDataValueListID, UserFieldID, UserFieldValueListItemID), and it
        ''' carries UserFieldValueListItemID where the others carry UserData.
        ''' </summary>
        Private Function GetView519() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor order is UserDataValueListID, UserFieldID, KeyValue,
            ' UserFieldValueListItemID. GetView528 uses the same order for the conceptual type.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserDataValueList", "
    SELECT VALUE -- Constructing tblUserDataValueList
        [Models.Store.tblUserDataValueList](T1.tblUserDataValueList_UserDataValueListID, T1.tblUserDataValueList_UserFieldID, T1.tblUserDataValueList_KeyValue, T1.tblUserDataValueList_UserFieldValueListItemID)
    FROM (
        SELECT 
            T.UserDataValueListID AS tblUserDataValueList_UserDataValueListID, 
            T.UserFieldID AS tblUserDataValueList_UserFieldID, 
            T.KeyValue AS tblUserDataValueList_KeyValue, 
            T.UserFieldValueListItemID AS tblUserDataValueList_UserFieldValueListItemID, 
            True AS _from0
        FROM Entities.tblUserDataValueLists AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserField with thirteen columns, built from Entities.tblUserFields.
        ''' Apart from its width, it follows the same rename-and-construct pattern.
        ''' </summary>
        Private Function GetView520() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' With this many positional arguments, swapping a pair of the same type, such as
            ' MaxValue and MinValue, would still parse but write each value into the other's
            ' column. Keep the list aligned with the store type's property order.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserField", "
    SELECT VALUE -- Constructing tblUserField
        [Models.Store.tblUserField](T1.tblUserField_UserField, T1.tblUserField_UserTab, T1.tblUserField_Label, T1.tblUserField_DataType, T1.tblUserField_PositionTop, T1.tblUserField_PositionLeft, T1.tblUserField_Width, T1.tblUserField_Height, T1.tblUserField_MultiLine, T1.tblUserField_MaxCharacters, T1.tblUserField_MaxValue, T1.tblUserField_MinValue, T1.tblUserField_Archive)
    FROM (
        SELECT 
            T.UserField AS tblUserField_UserField, 
            T.UserTab AS tblUserField_UserTab, 
            T.Label AS tblUserField_Label, 
            T.DataType AS tblUserField_DataType, 
            T.PositionTop AS tblUserField_PositionTop, 
            T.PositionLeft AS tblUserField_PositionLeft, 
            T.Width AS tblUserField_Width, 
            T.Height AS tblUserField_Height, 
            T.MultiLine AS tblUserField_MultiLine, 
            T.MaxCharacters AS tblUserField_MaxCharacters, 
            T.MaxValue AS tblUserField_MaxValue, 
            T.MinValue AS tblUserField_MinValue, 
            T.Archive AS tblUserField_Archive, 
            True AS _from0
        FROM Entities.tblUserFields AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserFieldValueListItem, copying UserFieldValueListItemID, UserField
        ''' and DisplayText from Entities.tblUserFieldValueListItems.
        ''' </summary>
        Private Function GetView521() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Three aliases feed three constructor arguments; the fourth selected column, _from0,
            ' is not passed on.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserFieldValueListItem", "
    SELECT VALUE -- Constructing tblUserFieldValueListItem
        [Models.Store.tblUserFieldValueListItem](T1.tblUserFieldValueListItem_UserFieldValueListItemID, T1.tblUserFieldValueListItem_UserField, T1.tblUserFieldValueListItem_DisplayText)
    FROM (
        SELECT 
            T.UserFieldValueListItemID AS tblUserFieldValueListItem_UserFieldValueListItemID, 
            T.UserField AS tblUserFieldValueListItem_UserField, 
            T.DisplayText AS tblUserFieldValueListItem_DisplayText, 
            True AS _from0
        FROM Entities.tblUserFieldValueListItems AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Store view for tblUserTab, with UserTab, FunctionKey, TabKey, Label and Archive carried
        ''' over unchanged.
        ''' </summary>
        Private Function GetView522() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The query has no join or filter, so each entity in Entities.tblUserTabs maps to one
            ' row of the store set.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblUserTab", "
    SELECT VALUE -- Constructing tblUserTab
        [Models.Store.tblUserTab](T1.tblUserTab_UserTab, T1.tblUserTab_FunctionKey, T1.tblUserTab_TabKey, T1.tblUserTab_Label, T1.tblUserTab_Archive)
    FROM (
        SELECT 
            T.UserTab AS tblUserTab_UserTab, 
            T.FunctionKey AS tblUserTab_FunctionKey, 
            T.TabKey AS tblUserTab_TabKey, 
            T.Label AS tblUserTab_Label, 
            T.Archive AS tblUserTab_Archive, 
            True AS _from0
        FROM Entities.tblUserTabs AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataBits, the reverse of GetView514: it reads
        ''' ModelsStoreContainer.tblUserDataBit and constructs Models.tblUserDataBit with the same
        ''' four aliases.
        ''' </summary>
        Private Function GetView523() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key carries the Entities container and the plural set name, and the constructed
            ' type drops the Store segment. That is how each conceptual-side view here differs
            ' from its store-side twin.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataBits", "
    SELECT VALUE -- Constructing tblUserDataBits
        [Models.tblUserDataBit](T1.tblUserDataBit_UserDataBit, T1.tblUserDataBit_UserField, T1.tblUserDataBit_KeyValue, T1.tblUserDataBit_UserData)
    FROM (
        SELECT 
            T.UserDataBit AS tblUserDataBit_UserDataBit, 
            T.UserField AS tblUserDataBit_UserField, 
            T.KeyValue AS tblUserDataBit_KeyValue, 
            T.UserData AS tblUserDataBit_UserData, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataBit AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataInts, the reverse of GetView515.
        ''' </summary>
        Private Function GetView524() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Example: a store row with UserDataInt 5 and UserData 40 yields T1 values of 5 for
            ' tblUserDataInt_UserDataInt and 40 for tblUserDataInt_UserData. The constructor
            ' places them first and fourth in the new entity.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataInts", "
    SELECT VALUE -- Constructing tblUserDataInts
        [Models.tblUserDataInt](T1.tblUserDataInt_UserDataInt, T1.tblUserDataInt_UserField, T1.tblUserDataInt_KeyValue, T1.tblUserDataInt_UserData)
    FROM (
        SELECT 
            T.UserDataInt AS tblUserDataInt_UserDataInt, 
            T.UserField AS tblUserDataInt_UserField, 
            T.KeyValue AS tblUserDataInt_KeyValue, 
            T.UserData AS tblUserDataInt_UserData, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataInt AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataReals, the reverse of GetView516.
        ''' </summary>
        Private Function GetView525() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Source columns and aliases match GetView516 name for name, so a column added to
            ' tblUserDataReal needs a line in both queries.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataReals", "
    SELECT VALUE -- Constructing tblUserDataReals
        [Models.tblUserDataReal](T1.tblUserDataReal_UserDataReal, T1.tblUserDataReal_UserField, T1.tblUserDataReal_KeyValue, T1.tblUserDataReal_UserData)
    FROM (
        SELECT 
            T.UserDataReal AS tblUserDataReal_UserDataReal, 
            T.UserField AS tblUserDataReal_UserField, 
            T.KeyValue AS tblUserDataReal_KeyValue, 
            T.UserData AS tblUserDataReal_UserData, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataReal AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataSmallDateTimes, the reverse of GetView517.
        ''' </summary>
        Private Function GetView526() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' SELECT VALUE returns the constructed entities themselves rather than rows of
            ' columns, which is what lets the result stand for the entity set named in the key.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataSmallDateTimes", "
    SELECT VALUE -- Constructing tblUserDataSmallDateTimes
        [Models.tblUserDataSmallDateTime](T1.tblUserDataSmallDateTime_UserDataSmallDateTime, T1.tblUserDataSmallDateTime_UserField, T1.tblUserDataSmallDateTime_KeyValue, T1.tblUserDataSmallDateTime_UserData)
    FROM (
        SELECT 
            T.UserDataSmallDateTime AS tblUserDataSmallDateTime_UserDataSmallDateTime, 
            T.UserField AS tblUserDataSmallDateTime_UserField, 
            T.KeyValue AS tblUserDataSmallDateTime_KeyValue, 
            T.UserData AS tblUserDataSmallDateTime_UserData, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataSmallDateTime AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataTexts, the reverse of GetView518.
        ''' </summary>
        Private Function GetView527() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' T names the raw store set and T1 the renamed subquery. The outer constructor can see
            ' only T1, so a reference to T there would make the query invalid.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataTexts", "
    SELECT VALUE -- Constructing tblUserDataTexts
        [Models.tblUserDataText](T1.tblUserDataText_UserDataText, T1.tblUserDataText_UserField, T1.tblUserDataText_KeyValue, T1.tblUserDataText_UserData)
    FROM (
        SELECT 
            T.UserDataText AS tblUserDataText_UserDataText, 
            T.UserField AS tblUserDataText_UserField, 
            T.KeyValue AS tblUserDataText_KeyValue, 
            T.UserData AS tblUserDataText_UserData, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataText AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' View for Entities.tblUserDataValueLists, the reverse of GetView519, keeping its
        ''' ID-suffixed column names.
        ''' </summary>
        Private Function GetView528() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Each call returns a new KeyValuePair holding the same literal text, so repeated
            ' calls always yield identical queries.
            Return New KeyValuePair(Of String, String)("Entities.tblUserDataValueLists", "
    SELECT VALUE -- Constructing tblUserDataValueLists
        [Models.tblUserDataValueList](T1.tblUserDataValueList_UserDataValueListID, T1.tblUserDataValueList_UserFieldID, T1.tblUserDataValueList_KeyValue, T1.tblUserDataValueList_UserFieldValueListItemID)
    FROM (
        SELECT 
            T.UserDataValueListID AS tblUserDataValueList_UserDataValueListID, 
            T.UserFieldID AS tblUserDataValueList_UserFieldID, 
            T.KeyValue AS tblUserDataValueList_KeyValue, 
            T.UserFieldValueListItemID AS tblUserDataValueList_UserFieldValueListItemID, 
            True AS _from0
        FROM ModelsStoreContainer.tblUserDataValueList AS T
    ) AS T1")
        End Function
    End Class
End Namespace
