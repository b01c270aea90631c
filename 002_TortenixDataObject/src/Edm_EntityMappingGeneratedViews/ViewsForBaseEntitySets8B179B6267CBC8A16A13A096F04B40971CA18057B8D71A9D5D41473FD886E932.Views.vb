' Supplies Entity Framework mapping views as pairs of strings: each key names an extent, and each
' value is an Entity SQL query that builds that extent's rows from the matching extent on the
' other side of the mapping. Each table has two views. The one keyed by ModelsStoreContainer
' builds Models.Store rows from the Entities set, and the one keyed by Entities builds Models
' entities from the store table. Every query is a column-for-column projection: an inner SELECT
' renames each column with a table prefix, and the outer SELECT VALUE passes those aliases by
' position to a type constructor. The methods share no state, take no input and each returns a new
' pair, so call order does not matter.
Namespace Edm_EntityMappingGeneratedViews
	
	
	Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
		Inherits Global.System.Data.Mapping.EntityViewContainer
		
		''' <summary>
		''' Builds the Entities-side view for tblExternalSyncBatchItems, which reads the store table
		''' tblExternalSyncBatchItem and constructs a Models.tblExternalSyncBatchItem for each row.
		''' </summary>
		Private Function GetView493() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Constructor arguments bind by position, not by alias. T.BatchItemID becomes
			' tblExternalSyncBatchItem_BatchItemID and then the first argument, and
			' T.ExportRetryCount ends up ninth. Adding a column or reordering the list therefore
			' means changing the inner SELECT and the constructor list together.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblExternalSyncBatchItems", "
    SELECT VALUE -- Constructing tblExternalSyncBatchItems
        [Models.tblExternalSyncBatchItem](T1.tblExternalSyncBatchItem_BatchItemID, T1.tblExternalSyncBatchItem_BatchID, T1.tblExternalSyncBatchItem_ItemType, T1.tblExternalSyncBatchItem_ItemTypeSubID, T1.tblExternalSyncBatchItem_ItemStatus, T1.tblExternalSyncBatchItem_ItemTypeNo, T1.tblExternalSyncBatchItem_ItemTypeID, T1.tblExternalSyncBatchItem_ExportError, T1.tblExternalSyncBatchItem_ExportRetryCount)
    FROM (
        SELECT 
            T.BatchItemID AS tblExternalSyncBatchItem_BatchItemID, 
            T.BatchID AS tblExternalSyncBatchItem_BatchID, 
            T.ItemType AS tblExternalSyncBatchItem_ItemType, 
            T.ItemTypeSubID AS tblExternalSyncBatchItem_ItemTypeSubID, 
            T.ItemStatus AS tblExternalSyncBatchItem_ItemStatus, 
            T.ItemTypeNo AS tblExternalSyncBatchItem_ItemTypeNo, 
            T.ItemTypeID AS tblExternalSyncBatchItem_ItemTypeID, 
            T.ExportError AS tblExternalSyncBatchItem_ExportError, 
            T.ExportRetryCount AS tblExternalSyncBatchItem_ExportRetryCount, 
            True AS _from0
        FROM ModelsStoreContainer.tblExternalSyncBatchItem AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblFinancialPeriod: it derives rows of the store type
		''' Models.Store.tblFinancialPeriod from the conceptual set Entities.tblFinancialPeriods,
		''' the reverse direction of GetView496.
		''' </summary>
		Private Function GetView494() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Trace: a row whose PeriodNo is 3 is aliased tblFinancialPeriod_PeriodNo and passed
			' as the third of four constructor arguments, after FinancialPeriod and FinancialYear
			' and before Closed.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblFinancialPeriod", "
    SELECT VALUE -- Constructing tblFinancialPeriod
        [Models.Store.tblFinancialPeriod](T1.tblFinancialPeriod_FinancialPeriod, T1.tblFinancialPeriod_FinancialYear, T1.tblFinancialPeriod_PeriodNo, T1.tblFinancialPeriod_Closed)
    FROM (
        SELECT 
            T.FinancialPeriod AS tblFinancialPeriod_FinancialPeriod, 
            T.FinancialYear AS tblFinancialPeriod_FinancialYear, 
            T.PeriodNo AS tblFinancialPeriod_PeriodNo, 
            T.Closed AS tblFinancialPeriod_Closed, 
            True AS _from0
        FROM Entities.tblFinancialPeriods AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblFinancialYear, built from Entities.tblFinancialYears. It mirrors
		''' GetView497, and the two must list the same three columns in the same order.
		''' </summary>
		Private Function GetView495() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' YearStart sits between FinancialYear and Closed in both the alias list and the
			' constructor list. Swapping it in only one list would feed the wrong value into a
			' member of a different type.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblFinancialYear", "
    SELECT VALUE -- Constructing tblFinancialYear
        [Models.Store.tblFinancialYear](T1.tblFinancialYear_FinancialYear, T1.tblFinancialYear_YearStart, T1.tblFinancialYear_Closed)
    FROM (
        SELECT 
            T.FinancialYear AS tblFinancialYear_FinancialYear, 
            T.YearStart AS tblFinancialYear_YearStart, 
            T.Closed AS tblFinancialYear_Closed, 
            True AS _from0
        FROM Entities.tblFinancialYears AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblFinancialPeriods, the inverse of GetView494: it reads
		''' ModelsStoreContainer.tblFinancialPeriod and constructs Models.tblFinancialPeriod.
		''' </summary>
		Private Function GetView496() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' The key here is the entity set name (plural) and the FROM names the store table
			' (singular), which is the reverse of the store-side pair. Renaming either extent
			' means editing both methods.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblFinancialPeriods", "
    SELECT VALUE -- Constructing tblFinancialPeriods
        [Models.tblFinancialPeriod](T1.tblFinancialPeriod_FinancialPeriod, T1.tblFinancialPeriod_FinancialYear, T1.tblFinancialPeriod_PeriodNo, T1.tblFinancialPeriod_Closed)
    FROM (
        SELECT 
            T.FinancialPeriod AS tblFinancialPeriod_FinancialPeriod, 
            T.FinancialYear AS tblFinancialPeriod_FinancialYear, 
            T.PeriodNo AS tblFinancialPeriod_PeriodNo, 
            T.Closed AS tblFinancialPeriod_Closed, 
            True AS _from0
        FROM ModelsStoreContainer.tblFinancialPeriod AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblFinancialYears, reading the store table
		''' ModelsStoreContainer.tblFinancialYear; paired with GetView495.
		''' </summary>
		Private Function GetView497() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Projects the three columns one for one. No filter or join is applied, so every store
			' row yields exactly one entity and an empty table yields an empty set.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblFinancialYears", "
    SELECT VALUE -- Constructing tblFinancialYears
        [Models.tblFinancialYear](T1.tblFinancialYear_FinancialYear, T1.tblFinancialYear_YearStart, T1.tblFinancialYear_Closed)
    FROM (
        SELECT 
            T.FinancialYear AS tblFinancialYear_FinancialYear, 
            T.YearStart AS tblFinancialYear_YearStart, 
            T.Closed AS tblFinancialYear_Closed, 
            True AS _from0
        FROM ModelsStoreContainer.tblFinancialYear AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblLedgerAllocation, with eight columns taken from
		''' Entities.tblLedgerAllocations. It mirrors GetView499.
		''' </summary>
		Private Function GetView498() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' The debit triple (type, ID, line ID) comes before the credit triple, and Amount is
			' last. The constructor relies on that exact sequence, so the debit and credit columns
			' must not be interleaved or swapped.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblLedgerAllocation", "
    SELECT VALUE -- Constructing tblLedgerAllocation
        [Models.Store.tblLedgerAllocation](T1.tblLedgerAllocation_LedgerAllocationID, T1.tblLedgerAllocation_DebitTransType, T1.tblLedgerAllocation_DebitTransID, T1.tblLedgerAllocation_DebitTransLineID, T1.tblLedgerAllocation_CreditTransType, T1.tblLedgerAllocation_CreditTransID, T1.tblLedgerAllocation_CreditTransLineID, T1.tblLedgerAllocation_Amount)
    FROM (
        SELECT 
            T.LedgerAllocationID AS tblLedgerAllocation_LedgerAllocationID, 
            T.DebitTransType AS tblLedgerAllocation_DebitTransType, 
            T.DebitTransID AS tblLedgerAllocation_DebitTransID, 
            T.DebitTransLineID AS tblLedgerAllocation_DebitTransLineID, 
            T.CreditTransType AS tblLedgerAllocation_CreditTransType, 
            T.CreditTransID AS tblLedgerAllocation_CreditTransID, 
            T.CreditTransLineID AS tblLedgerAllocation_CreditTransLineID, 
            T.Amount AS tblLedgerAllocation_Amount, 
            True AS _from0
        FROM Entities.tblLedgerAllocations AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblLedgerAllocations, reading
		''' ModelsStoreContainer.tblLedgerAllocation.
		''' </summary>
		Private Function GetView499() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Trace: a store row's CreditTransID is aliased tblLedgerAllocation_CreditTransID and
			' becomes the sixth constructor argument, matching its position in the inner SELECT.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblLedgerAllocations", "
    SELECT VALUE -- Constructing tblLedgerAllocations
        [Models.tblLedgerAllocation](T1.tblLedgerAllocation_LedgerAllocationID, T1.tblLedgerAllocation_DebitTransType, T1.tblLedgerAllocation_DebitTransID, T1.tblLedgerAllocation_DebitTransLineID, T1.tblLedgerAllocation_CreditTransType, T1.tblLedgerAllocation_CreditTransID, T1.tblLedgerAllocation_CreditTransLineID, T1.tblLedgerAllocation_Amount)
    FROM (
        SELECT 
            T.LedgerAllocationID AS tblLedgerAllocation_LedgerAllocationID, 
            T.DebitTransType AS tblLedgerAllocation_DebitTransType, 
            T.DebitTransID AS tblLedgerAllocation_DebitTransID, 
            T.DebitTransLineID AS tblLedgerAllocation_DebitTransLineID, 
            T.CreditTransType AS tblLedgerAllocation_CreditTransType, 
            T.CreditTransID AS tblLedgerAllocation_CreditTransID, 
            T.CreditTransLineID AS tblLedgerAllocation_CreditTransLineID, 
            T.Amount AS tblLedgerAllocation_Amount, 
            True AS _from0
        FROM ModelsStoreContainer.tblLedgerAllocation AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblLiveUser, with ten columns derived from Entities.tblLiveUsers;
		''' paired with GetView501.
		''' </summary>
		Private Function GetView500() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Every column, including Password and the lockout counters, is copied as is. The view
			' applies no transformation, so whatever value the entity holds is the value produced
			' for the store row.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblLiveUser", "
    SELECT VALUE -- Constructing tblLiveUser
        [Models.Store.tblLiveUser](T1.tblLiveUser_LiveUserID, T1.tblLiveUser_ContactID, T1.tblLiveUser_Email, T1.tblLiveUser_Password, T1.tblLiveUser_FailedPasswordAttemptCount, T1.tblLiveUser_PasswordChangeRequired, T1.tblLiveUser_IsLockedOut, T1.tblLiveUser_LoginAttempt, T1.tblLiveUser_CreatedDate, T1.tblLiveUser_LastLoginDate)
    FROM (
        SELECT 
            T.LiveUserID AS tblLiveUser_LiveUserID, 
            T.ContactID AS tblLiveUser_ContactID, 
            T.Email AS tblLiveUser_Email, 
            T.Password AS tblLiveUser_Password, 
            T.FailedPasswordAttemptCount AS tblLiveUser_FailedPasswordAttemptCount, 
            T.PasswordChangeRequired AS tblLiveUser_PasswordChangeRequired, 
            T.IsLockedOut AS tblLiveUser_IsLockedOut, 
            T.LoginAttempt AS tblLiveUser_LoginAttempt, 
            T.CreatedDate AS tblLiveUser_CreatedDate, 
            T.LastLoginDate AS tblLiveUser_LastLoginDate, 
            True AS _from0
        FROM Entities.tblLiveUsers AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblLiveUsers, constructing Models.tblLiveUser from each
		''' ModelsStoreContainer.tblLiveUser row.
		''' </summary>
		Private Function GetView501() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' The ten aliases run from LiveUserID to LastLoginDate, and CreatedDate is the ninth
			' argument. Keep the list aligned with GetView500 and with the member order of the
			' entity type.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblLiveUsers", "
    SELECT VALUE -- Constructing tblLiveUsers
        [Models.tblLiveUser](T1.tblLiveUser_LiveUserID, T1.tblLiveUser_ContactID, T1.tblLiveUser_Email, T1.tblLiveUser_Password, T1.tblLiveUser_FailedPasswordAttemptCount, T1.tblLiveUser_PasswordChangeRequired, T1.tblLiveUser_IsLockedOut, T1.tblLiveUser_LoginAttempt, T1.tblLiveUser_CreatedDate, T1.tblLiveUser_LastLoginDate)
    FROM (
        SELECT 
            T.LiveUserID AS tblLiveUser_LiveUserID, 
            T.ContactID AS tblLiveUser_ContactID, 
            T.Email AS tblLiveUser_Email, 
            T.Password AS tblLiveUser_Password, 
            T.FailedPasswordAttemptCount AS tblLiveUser_FailedPasswordAttemptCount, 
            T.PasswordChangeRequired AS tblLiveUser_PasswordChangeRequired, 
            T.IsLockedOut AS tblLiveUser_IsLockedOut, 
            T.LoginAttempt AS tblLiveUser_LoginAttempt, 
            T.CreatedDate AS tblLiveUser_CreatedDate, 
            T.LastLoginDate AS tblLiveUser_LastLoginDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblLiveUser AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblLoan: three columns (Loan, LoanDsc, Archive) taken from
		''' Entities.tblLoans.
		''' </summary>
		Private Function GetView502() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' The _from0 column is computed as the constant True in the inner SELECT but is not
			' passed to the constructor. Only the three aliased columns shape the row.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblLoan", "
    SELECT VALUE -- Constructing tblLoan
        [Models.Store.tblLoan](T1.tblLoan_Loan, T1.tblLoan_LoanDsc, T1.tblLoan_Archive)
    FROM (
        SELECT 
            T.Loan AS tblLoan_Loan, 
            T.LoanDsc AS tblLoan_LoanDsc, 
            T.Archive AS tblLoan_Archive, 
            True AS _from0
        FROM Entities.tblLoans AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblLoans, reading ModelsStoreContainer.tblLoan; the inverse of
		''' GetView502.
		''' </summary>
		Private Function GetView503() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' A one-to-one projection: the Loan value of a store row becomes the first argument of
			' Models.tblLoan, LoanDsc the second and Archive the third.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblLoans", "
    SELECT VALUE -- Constructing tblLoans
        [Models.tblLoan](T1.tblLoan_Loan, T1.tblLoan_LoanDsc, T1.tblLoan_Archive)
    FROM (
        SELECT 
            T.Loan AS tblLoan_Loan, 
            T.LoanDsc AS tblLoan_LoanDsc, 
            T.Archive AS tblLoan_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblLoan AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblLookup, the smallest mapping in this class, with two columns from
		''' Entities.tblLookups.
		''' </summary>
		Private Function GetView504() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' LookupName is the first argument and LastChanged the second. A third column would
			' have to be added to both the inner SELECT and the constructor, and to GetView505 as
			' well.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblLookup", "
    SELECT VALUE -- Constructing tblLookup
        [Models.Store.tblLookup](T1.tblLookup_LookupName, T1.tblLookup_LastChanged)
    FROM (
        SELECT 
            T.LookupName AS tblLookup_LookupName, 
            T.LastChanged AS tblLookup_LastChanged, 
            True AS _from0
        FROM Entities.tblLookups AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Entities-side view for tblLookups, constructing Models.tblLookup from
		''' ModelsStoreContainer.tblLookup.
		''' </summary>
		Private Function GetView505() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' Mirrors GetView504 with the source and target extents swapped. The column list is
			' identical, so an edit to one should be copied to the other.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblLookups", "
    SELECT VALUE -- Constructing tblLookups
        [Models.tblLookup](T1.tblLookup_LookupName, T1.tblLookup_LastChanged)
    FROM (
        SELECT 
            T.LookupName AS tblLookup_LookupName, 
            T.LastChanged AS tblLookup_LastChanged, 
            True AS _from0
        FROM ModelsStoreContainer.tblLookup AS T
    ) AS T1")
		End Function
		
		''' <summary>
		''' Store-side view for tblOnlineApplicationLineConsent, built from
		''' Entities.tblOnlineApplicationLineConsents. Unlike the other methods, it assembles its
		''' query text in pieces before creating the pair.
		''' </summary>
		Private Function GetView506() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
			' The argument sets the builder's initial capacity only. If the appended text runs
			' longer, StringBuilder grows as needed, so the number does not limit the query.
			Dim sCommandText As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(5972)
			' The pieces split identifiers mid-word: this one ends with "_Onlin" and the next
			' literal continues with "eApplicationLineConsent". The query is valid only after
			' every piece is joined, so an edit must keep each seam intact.
			sCommandText.Append("
    SELECT VALUE -- Constructing tblOnlineApplicationLineConsent
        [Models.Store.tblOnlineApplicationLineConsent](T1.tblOnlineApplicationLineConsent_Onlin"& _ 
					"eApplicationLineConsent, T1.tblOnlineApplicationLineConsent_CapableOfSwimming, T1.")
			' This literal runs straight on from the "T1." that ended the previous Append. Adding
			' a space or line break at a seam would split a column reference and break the Entity
			' SQL.
			sCommandText.Append("tblOnlineApplicationLineConsent_EmergencyHomeTelNo, T1.tblOnlineApplication"& _ 
					"LineConsent_EmergencyWorkTelNo, T1.tblOnlineApplicationLineConsent_EmergencyMobi"& _ 
					"leTelNo, T1.tblOnlineApplicationLineConsent_EmergencyAddress, T1.tblOnlineApplic")
			' Continues the constructor argument list. The emergency contact fields come before
			' the medical fields, and that order must match the alias order in the inner SELECT
			' further down.
			sCommandText.Append("ationLineConsent_AlternateEmergencyTelNo, T1.tblOnlineApplicationLineConsent_Alt"& _ 
					"ernateEmergencyAddress, T1.tblOnlineApplicationLineConsent_MedicalCardNumber, T1")
			' Begins the medical columns. Each constructor argument refers to an alias defined in
			' the inner SELECT, so a spelling slip across a seam, such as in
			' "tblOnlineApplicationLineConsen" plus "t_MedicalAsthma", yields an unknown name.
			sCommandText.Append(".tblOnlineApplicationLineConsent_FamilyDoctor, T1.tblOnlineApplicationLineConsen"& _ 
					"t_MedicalAsthma, T1.tblOnlineApplicationLineConsent_MedicalChestProblems, T1.tbl"& _ 
					"OnlineApplicationLineConsent_MedicalFainting, T1.tblOnlineApplicationLineConsent")
			' A further run of medical flag arguments. Their position in this list, not their
			' names, decides which member of Models.Store.tblOnlineApplicationLineConsent each one
			' fills.
			sCommandText.Append("_MedicalHeartTrouble, T1.tblOnlineApplicationLineConsent_MedicalTuberculosis, T1"& _ 
					".tblOnlineApplicationLineConsent_MedicalBronchitis, T1.tblOnlineApplicationLineC"& _ 
					"onsent_MedicalDiabetes, T1.tblOnlineApplicationLineConsent_MedicalMigraine, T1.t")
			' MedicalDetails sits between MedicalRaisedBloodPressure and MedicalEpilepsy in both
			' lists. Moving it in only one list would shift every later argument by one.
			sCommandText.Append("blOnlineApplicationLineConsent_MedicalRaisedBloodPressure, T1.tblOnlineApplicati"& _ 
					"onLineConsent_MedicalDetails, T1.tblOnlineApplicationLineConsent_MedicalEpilepsy"& _ 
					", T1.tblOnlineApplicationLineConsent_MedicalEpilepsySyndrome, T1.tblOnlineApplic")
			' Continues the epilepsy and other-condition arguments, each paired with a details
			' column that directly follows its flag.
			sCommandText.Append("ationLineConsent_MedicalEpilepsySeizurePattern, T1.tblOnlineApplicationLineConse"& _ 
					"nt_MedicalAnyOtherCondition, T1.tblOnlineApplicationLineConsent_MedicalAnyOtherC"& _ 
					"onditionDetails, T1.tblOnlineApplicationLineConsent_MedicalAllergy, T1.tblOnline")
			' MedicalTetanusImmunised is followed by MedicalTetanusImmunisedDate. These are
			' separate columns and must both stay in place to keep later arguments aligned.
			sCommandText.Append("ApplicationLineConsent_MedicalAllergyDetails, T1.tblOnlineApplicationLineConsent"& _ 
					"_MedicalPoliomyelitisImmunised, T1.tblOnlineApplicationLineConsent_MedicalTetanu"& _ 
					"sImmunised, T1.tblOnlineApplicationLineConsent_MedicalTetanusImmunisedDate, T1.t")
			' This Append joins five literals, more than the others. Its last piece ends with
			' "T1.tblO", which the next Append completes.
			sCommandText.Append("blOnlineApplicationLineConsent_MedicalRegularMedicine, T1.tblOnlineApplicationLi"& _ 
					"neConsent_MedicalRegularMedicineDetails, T1.tblOnlineApplicationLineConsent_Medi"& _ 
					"calContagiousContact, T1.tblOnlineApplicationLineConsent_MedicalContagiousContac"& _ 
					"tDetails, T1.tblOnlineApplicationLineConsent_MedicalSpecialDietaryNeeds, T1.tblO")
			' Closes the constructor list after MedicalAdditionalInformation, then opens the inner
			' SELECT. The trailing "T." is completed by the first column name in the next Append.
			sCommandText.Append("nlineApplicationLineConsent_MedicalChildcareNeeds, T1.tblOnlineApplicationLineCo"& _ 
					"nsent_MedicalAdditionalInformation)
    FROM (
        SELECT 
            T.")
			' Holds the whole inner SELECT, where each store-facing column is renamed with the
			' prefix tblOnlineApplicationLineConsent_ in the same order as the constructor list
			' above. It ends with the constant _from0 column and the FROM over the Entities set.
			sCommandText.Append("OnlineApplicationLineConsent AS tblOnlineApplicationLineConsent_OnlineApplicatio"& _ 
					"nLineConsent, 
            T.CapableOfSwimming AS tblOnlineApplicationLineConse"& _ 
					"nt_CapableOfSwimming, 
            T.EmergencyHomeTelNo AS tblOnlineApplication"& _ 
					"LineConsent_EmergencyHomeTelNo, 
            T.EmergencyWorkTelNo AS tblOnlineA"& _ 
					"pplicationLineConsent_EmergencyWorkTelNo, 
            T.EmergencyMobileTelNo A"& _ 
					"S tblOnlineApplicationLineConsent_EmergencyMobileTelNo, 
            T.Emergenc"& _ 
					"yAddress AS tblOnlineApplicationLineConsent_EmergencyAddress, 
            T.Al"& _ 
					"ternateEmergencyTelNo AS tblOnlineApplicationLineConsent_AlternateEmergencyTelNo"& _ 
					", 
            T.AlternateEmergencyAddress AS tblOnlineApplicationLineConsent_A"& _ 
					"lternateEmergencyAddress, 
            T.MedicalCardNumber AS tblOnlineApplicat"& _ 
					"ionLineConsent_MedicalCardNumber, 
            T.FamilyDoctor AS tblOnlineAppli"& _ 
					"cationLineConsent_FamilyDoctor, 
            T.MedicalAsthma AS tblOnlineApplic"& _ 
					"ationLineConsent_MedicalAsthma, 
            T.MedicalChestProblems AS tblOnlin"& _ 
					"eApplicationLineConsent_MedicalChestProblems, 
            T.MedicalFainting AS"& _ 
					" tblOnlineApplicationLineConsent_MedicalFainting, 
            T.MedicalHeartTr"& _ 
					"ouble AS tblOnlineApplicationLineConsent_MedicalHeartTrouble, 
            T.Me"& _ 
					"dicalTuberculosis AS tblOnlineApplicationLineConsent_MedicalTuberculosis, 
    "& _ 
					"        T.MedicalBronchitis AS tblOnlineApplicationLineConsent_MedicalBronchitis"& _ 
					", 
            T.MedicalDiabetes AS tblOnlineApplicationLineConsent_MedicalDiab"& _ 
					"etes, 
            T.MedicalMigraine AS tblOnlineApplicationLineConsent_Medical"& _ 
					"Migraine, 
            T.MedicalRaisedBloodPressure AS tblOnlineApplicationLine"& _ 
					"Consent_MedicalRaisedBloodPressure, 
            T.MedicalDetails AS tblOnlineA"& _ 
					"pplicationLineConsent_MedicalDetails, 
            T.MedicalEpilepsy AS tblOnli"& _ 
					"neApplicationLineConsent_MedicalEpilepsy, 
            T.MedicalEpilepsySyndrom"& _ 
					"e AS tblOnlineApplicationLineConsent_MedicalEpilepsySyndrome, 
            T.Me"& _ 
					"dicalEpilepsySeizurePattern AS tblOnlineApplicationLineConsent_MedicalEpilepsySe"& _ 
					"izurePattern, 
            T.MedicalAnyOtherCondition AS tblOnlineApplicationLi"& _ 
					"neConsent_MedicalAnyOtherCondition, 
            T.MedicalAnyOtherConditionDeta"& _ 
					"ils AS tblOnlineApplicationLineConsent_MedicalAnyOtherConditionDetails, 
      "& _ 
					"      T.MedicalAllergy AS tblOnlineApplicationLineConsent_MedicalAllergy, 
    "& _ 
					"        T.MedicalAllergyDetails AS tblOnlineApplicationLineConsent_MedicalAllerg"& _ 
					"yDetails, 
            T.MedicalPoliomyelitisImmunised AS tblOnlineApplicationL"& _ 
					"ineConsent_MedicalPoliomyelitisImmunised, 
            T.MedicalTetanusImmunise"& _ 
					"d AS tblOnlineApplicationLineConsent_MedicalTetanusImmunised, 
            T.Me"& _ 
					"dicalTetanusImmunisedDate AS tblOnlineApplicationLineConsent_MedicalTetanusImmun"& _ 
					"isedDate, 
            T.MedicalRegularMedicine AS tblOnlineApplicationLineCons"& _ 
					"ent_MedicalRegularMedicine, 
            T.MedicalRegularMedicineDetails AS tbl"& _ 
					"OnlineApplicationLineConsent_MedicalRegularMedicineDetails, 
            T.Medi"& _ 
					"calContagiousContact AS tblOnlineApplicationLineConsent_MedicalContagiousContact"& _ 
					", 
            T.MedicalContagiousContactDetails AS tblOnlineApplicationLineCon"& _ 
					"sent_MedicalContagiousContactDetails, 
            T.MedicalSpecialDietaryNeeds"& _ 
					" AS tblOnlineApplicationLineConsent_MedicalSpecialDietaryNeeds, 
            T."& _ 
					"MedicalChildcareNeeds AS tblOnlineApplicationLineConsent_MedicalChildcareNeeds, "& _ 
					"
            T.MedicalAdditionalInformation AS tblOnlineApplicationLineConsent_"& _ 
					"MedicalAdditionalInformation, 
            True AS _from0
        FROM Entitie"& _ 
					"s.tblOnlineApplicationLineConsents AS T
    ) AS T1")
			' Materializes the builder only once every piece has been appended, and pairs the full
			' text with the store extent name. Until then the text is not a complete query.
			Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblOnlineApplicationLineConsent", sCommandText.ToString)
		End Function
	End Class
End Namespace
