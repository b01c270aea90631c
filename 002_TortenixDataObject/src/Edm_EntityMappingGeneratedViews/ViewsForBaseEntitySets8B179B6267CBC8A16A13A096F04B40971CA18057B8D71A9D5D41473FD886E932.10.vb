' Supplies precompiled Entity Framework mapping views: each private function pairs an entity set
' of the conceptual container with the Entity SQL query that builds that set's entities from one
' store table. Every query has the same two-level shape. An inner SELECT reads the store columns
' and renames each one with the entity type name as a prefix. An outer SELECT VALUE then passes
' those renamed columns, by position, to the entity type constructor. The functions share no state
' and can be called in any order; each builds a fresh KeyValuePair whose key is the set name and
' whose value is the query text.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the tblAllocHours set. Unlike the other sets here, its store set
        ''' keeps the plural name, so the FROM clause reads ModelsStoreContainer.tblAllocHours
        ''' rather than a singular table name.
        ''' </summary>
        Private Function GetView243() As KeyValuePair(Of String, String)
            ' KeyValuePair is a structure, so result holds the key and the query text directly,
            ' and Return hands the caller its own copy of the pair.
            Dim result As KeyValuePair(Of String, String)
            ' The key is concatenated: "Entities." + "tblAllocHours" gives
            ' "Entities.tblAllocHours", the container-qualified set name. Entity SQL type
            ' constructors bind arguments by position, so the thirteen columns must follow the
            ' property order of Models.tblAllocHour. Because all four BandNRange columns come
            ' before the four BandNAmount columns, swapping the two groups here could put range
            ' values into amount properties. Each inner query also emits _from0, a constant True
            ' column that the outer constructor does not read.
            result = New KeyValuePair(Of String, String)("Entities." + "tblAllocHours", "
    SELECT VALUE -- Constructing tblAllocHours
        [Models.tblAllocHour](T1.tblAllocHour_AllocHoursPlan, T1.tblAllocHour_AllocHoursPlanDsc, T1.tblAllocHour_Band1Range, T1.tblAllocHour_Band2Range, T1.tblAllocHour_Band3Range, T1.tblAllocHour_Band4Range, T1.tblAllocHour_Band1Amount, T1.tblAllocHour_Band2Amount, T1.tblAllocHour_Band3Amount, T1.tblAllocHour_Band4Amount, T1.tblAllocHour_AmountType, T1.tblAllocHour_ActivityGroup, T1.tblAllocHour_Archive)
    FROM (
        SELECT 
            T.AllocHoursPlan AS tblAllocHour_AllocHoursPlan, 
            T.AllocHoursPlanDsc AS tblAllocHour_AllocHoursPlanDsc, 
            T.Band1Range AS tblAllocHour_Band1Range, 
            T.Band2Range AS tblAllocHour_Band2Range, 
            T.Band3Range AS tblAllocHour_Band3Range, 
            T.Band4Range AS tblAllocHour_Band4Range, 
            T.Band1Amount AS tblAllocHour_Band1Amount, 
            T.Band2Amount AS tblAllocHour_Band2Amount, 
            T.Band3Amount AS tblAllocHour_Band3Amount, 
            T.Band4Amount AS tblAllocHour_Band4Amount, 
            T.AmountType AS tblAllocHour_AmountType, 
            T.ActivityGroup AS tblAllocHour_ActivityGroup, 
            T.Archive AS tblAllocHour_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblAllocHours AS T
    ) AS T1")
            ' Nothing is cached, so each call builds the pair anew from the literal strings.
            Return result
        End Function

        ''' <summary>
        ''' Maps the tblAreas set to store table tblArea. The set name is plural and the table name
        ''' is singular, so each must be kept in step with its own schema.
        ''' </summary>
        Private Function GetView244() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Area, AreaDsc and Archive become the three constructor arguments in that order. The
            ' inner alias tblArea_Area is exactly the name the outer query reads as
            ' T1.tblArea_Area, so renaming one side without the other breaks the view.
            result = New KeyValuePair(Of String, String)("Entities." + "tblAreas", "
    SELECT VALUE -- Constructing tblAreas
        [Models.tblArea](T1.tblArea_Area, T1.tblArea_AreaDsc, T1.tblArea_Archive)
    FROM (
        SELECT 
            T.Area AS tblArea_Area, 
            T.AreaDsc AS tblArea_AreaDsc, 
            T.Archive AS tblArea_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblArea AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblAssessments view from store table tblAssessment.
        ''' </summary>
        Private Function GetView245() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The alias prefix is the entity type name, not the set name, which is why it reads
            ' tblAssessment_ rather than tblAssessments_. NQEQUIV is carried unchanged into the
            ' alias tblAssessment_NQEQUIV.
            result = New KeyValuePair(Of String, String)("Entities." + "tblAssessments", "
    SELECT VALUE -- Constructing tblAssessments
        [Models.tblAssessment](T1.tblAssessment_Assessment, T1.tblAssessment_AssessmentCode, T1.tblAssessment_AssessmentValue, T1.tblAssessment_NQEQUIV, T1.tblAssessment_Archive)
    FROM (
        SELECT 
            T.Assessment AS tblAssessment_Assessment, 
            T.AssessmentCode AS tblAssessment_AssessmentCode, 
            T.AssessmentValue AS tblAssessment_AssessmentValue, 
            T.NQEQUIV AS tblAssessment_NQEQUIV, 
            T.Archive AS tblAssessment_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblAssessment AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblAssets view from store table tblAsset.
        ''' </summary>
        Private Function GetView246() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Archive precedes VATCode in both the inner select and the constructor, so VATCode is
            ' the fourth argument. The constructor order, not the column names, decides which
            ' value lands in which property.
            result = New KeyValuePair(Of String, String)("Entities." + "tblAssets", "
    SELECT VALUE -- Constructing tblAssets
        [Models.tblAsset](T1.tblAsset_Asset, T1.tblAsset_AssetDsc, T1.tblAsset_Archive, T1.tblAsset_VATCode)
    FROM (
        SELECT 
            T.Asset AS tblAsset_Asset, 
            T.AssetDsc AS tblAsset_AssetDsc, 
            T.Archive AS tblAsset_Archive, 
            T.VATCode AS tblAsset_VATCode, 
            True AS _from0
        FROM ModelsStoreContainer.tblAsset AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblBankCharges view from store table tblBankCharge.
        ''' </summary>
        Private Function GetView247() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The five columns map one to one. The query computes no column and has no WHERE
            ' clause, so every store row yields exactly one entity.
            result = New KeyValuePair(Of String, String)("Entities." + "tblBankCharges", "
    SELECT VALUE -- Constructing tblBankCharges
        [Models.tblBankCharge](T1.tblBankCharge_TransID, T1.tblBankCharge_TransDate, T1.tblBankCharge_TransValue, T1.tblBankCharge_Narrative, T1.tblBankCharge_Bank)
    FROM (
        SELECT 
            T.TransID AS tblBankCharge_TransID, 
            T.TransDate AS tblBankCharge_TransDate, 
            T.TransValue AS tblBankCharge_TransValue, 
            T.Narrative AS tblBankCharge_Narrative, 
            T.Bank AS tblBankCharge_Bank, 
            True AS _from0
        FROM ModelsStoreContainer.tblBankCharge AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblBillingPeriods view from store table tblBillingPeriod.
        ''' </summary>
        Private Function GetView248() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' FromDate and ToDate are passed as the fourth and fifth of seven arguments. The query
            ' is only a string to Visual Basic, so the compiler cannot catch a type mismatch
            ' between a column and its property.
            result = New KeyValuePair(Of String, String)("Entities." + "tblBillingPeriods", "
    SELECT VALUE -- Constructing tblBillingPeriods
        [Models.tblBillingPeriod](T1.tblBillingPeriod_BillingPeriod, T1.tblBillingPeriod_BillingPeriodDsc, T1.tblBillingPeriod_BillingType, T1.tblBillingPeriod_FromDate, T1.tblBillingPeriod_ToDate, T1.tblBillingPeriod_PeriodNo, T1.tblBillingPeriod_PeriodYear)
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
        FROM ModelsStoreContainer.tblBillingPeriod AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblBillingTypes view from store table tblBillingType.
        ''' </summary>
        Private Function GetView249() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Nine columns flow through, including the four count columns NoOfSessions,
            ' NoOfMonths, NotifySessionNo and InvoiceSessionNo. These four share a shape, so a
            ' transposition among them would not stand out, and their order must match
            ' Models.tblBillingType exactly.
            result = New KeyValuePair(Of String, String)("Entities." + "tblBillingTypes", "
    SELECT VALUE -- Constructing tblBillingTypes
        [Models.tblBillingType](T1.tblBillingType_BillingType, T1.tblBillingType_BillingTypeDsc, T1.tblBillingType_PeriodType, T1.tblBillingType_NoOfSessions, T1.tblBillingType_NoOfMonths, T1.tblBillingType_NotifySessionNo, T1.tblBillingType_InvoiceSessionNo, T1.tblBillingType_ProvisionType, T1.tblBillingType_Archive)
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
        FROM ModelsStoreContainer.tblBillingType AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblBusinessTypes view from store table tblBusinessType.
        ''' </summary>
        Private Function GetView250() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Uses the same three-column shape as tblAreas, tblCashes and tblContactLists: an
            ' identifier, a description or name, and Archive, passed in that order.
            result = New KeyValuePair(Of String, String)("Entities." + "tblBusinessTypes", "
    SELECT VALUE -- Constructing tblBusinessTypes
        [Models.tblBusinessType](T1.tblBusinessType_BusinessType, T1.tblBusinessType_BusinessTypeDsc, T1.tblBusinessType_Archive)
    FROM (
        SELECT 
            T.BusinessType AS tblBusinessType_BusinessType, 
            T.BusinessTypeDsc AS tblBusinessType_BusinessTypeDsc, 
            T.Archive AS tblBusinessType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblBusinessType AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCalendarExcludeDates view from store table tblCalendarExcludeDate.
        ''' </summary>
        Private Function GetView251() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The inner and outer column orders are identical. For example, T.GroupID, selected
            ' sixth, reaches the constructor as its sixth argument,
            ' T1.tblCalendarExcludeDate_GroupID, after IsGlobal.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCalendarExcludeDates", "
    SELECT VALUE -- Constructing tblCalendarExcludeDates
        [Models.tblCalendarExcludeDate](T1.tblCalendarExcludeDate_CalendarExcludeDate, T1.tblCalendarExcludeDate_ContactID, T1.tblCalendarExcludeDate_FromDate, T1.tblCalendarExcludeDate_ProvisionType, T1.tblCalendarExcludeDate_IsGlobal, T1.tblCalendarExcludeDate_GroupID)
    FROM (
        SELECT 
            T.CalendarExcludeDate AS tblCalendarExcludeDate_CalendarExcludeDate, 
            T.ContactID AS tblCalendarExcludeDate_ContactID, 
            T.FromDate AS tblCalendarExcludeDate_FromDate, 
            T.ProvisionType AS tblCalendarExcludeDate_ProvisionType, 
            T.IsGlobal AS tblCalendarExcludeDate_IsGlobal, 
            T.GroupID AS tblCalendarExcludeDate_GroupID, 
            True AS _from0
        FROM ModelsStoreContainer.tblCalendarExcludeDate AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCashes view. Here the set name adds "es" to the store table name tblCash,
        ''' rather than the "s" used elsewhere.
        ''' </summary>
        Private Function GetView252() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Cash, CashName and Archive become the three constructor arguments in that order.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCashes", "
    SELECT VALUE -- Constructing tblCashes
        [Models.tblCash](T1.tblCash_Cash, T1.tblCash_CashName, T1.tblCash_Archive)
    FROM (
        SELECT 
            T.Cash AS tblCash_Cash, 
            T.CashName AS tblCash_CashName, 
            T.Archive AS tblCash_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblCash AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCashPaids view from store table tblCashPaid.
        ''' </summary>
        Private Function GetView253() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Eleven columns are passed, with GoodsValue, VATValue and VATRate in that order. The
            ' tblCheques view orders the same three columns differently, so the two lists cannot
            ' be copied between views.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCashPaids", "
    SELECT VALUE -- Constructing tblCashPaids
        [Models.tblCashPaid](T1.tblCashPaid_TransID, T1.tblCashPaid_TransDate, T1.tblCashPaid_AccountType, T1.tblCashPaid_AccountNo, T1.tblCashPaid_GoodsValue, T1.tblCashPaid_VATValue, T1.tblCashPaid_VATRate, T1.tblCashPaid_Cash, T1.tblCashPaid_Department, T1.tblCashPaid_VATCode, T1.tblCashPaid_Narrative)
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
        FROM ModelsStoreContainer.tblCashPaid AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCashReceiveds view from store table tblCashReceived.
        ''' </summary>
        Private Function GetView254() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Carries a single TransValue column instead of the goods and VAT split used by
            ' tblCashPaid. There are seven arguments, with Cash sixth.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCashReceiveds", "
    SELECT VALUE -- Constructing tblCashReceiveds
        [Models.tblCashReceived](T1.tblCashReceived_TransID, T1.tblCashReceived_TransDate, T1.tblCashReceived_TransValue, T1.tblCashReceived_AccountType, T1.tblCashReceived_AccountNo, T1.tblCashReceived_Cash, T1.tblCashReceived_Narrative)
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
        FROM ModelsStoreContainer.tblCashReceived AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCheques view from store table tblCheque.
        ''' </summary>
        Private Function GetView255() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Twelve columns are passed, with VATRate, VATValue and GoodsValue as arguments five
            ' to seven. ChequeNo is ninth, between Bank and Department.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCheques", "
    SELECT VALUE -- Constructing tblCheques
        [Models.tblCheque](T1.tblCheque_TransID, T1.tblCheque_TransDate, T1.tblCheque_AccountType, T1.tblCheque_AccountNo, T1.tblCheque_VATRate, T1.tblCheque_VATValue, T1.tblCheque_GoodsValue, T1.tblCheque_Bank, T1.tblCheque_ChequeNo, T1.tblCheque_Department, T1.tblCheque_VATCode, T1.tblCheque_Narrative)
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
        FROM ModelsStoreContainer.tblCheque AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCLCredits view from store table tblCLCredit.
        ''' </summary>
        Private Function GetView256() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Five columns are passed, ending with Creditor and CreditorRef. The shape matches
            ' tblCLInvoice minus the Status column.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCLCredits", "
    SELECT VALUE -- Constructing tblCLCredits
        [Models.tblCLCredit](T1.tblCLCredit_TransID, T1.tblCLCredit_TransDate, T1.tblCLCredit_TransValue, T1.tblCLCredit_Creditor, T1.tblCLCredit_CreditorRef)
    FROM (
        SELECT 
            T.TransID AS tblCLCredit_TransID, 
            T.TransDate AS tblCLCredit_TransDate, 
            T.TransValue AS tblCLCredit_TransValue, 
            T.Creditor AS tblCLCredit_Creditor, 
            T.CreditorRef AS tblCLCredit_CreditorRef, 
            True AS _from0
        FROM ModelsStoreContainer.tblCLCredit AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCLCreditLines view from store table tblCLCreditLine.
        ''' </summary>
        Private Function GetView257() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Twelve columns are passed, starting with TransID and TransLineNo and ending with
            ' CreditLine. VATRate, VATValue and VATCode come in that order, which differs from the
            ' sibling tblCLInvoiceLines view.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCLCreditLines", "
    SELECT VALUE -- Constructing tblCLCreditLines
        [Models.tblCLCreditLine](T1.tblCLCreditLine_TransID, T1.tblCLCreditLine_TransLineNo, T1.tblCLCreditLine_GoodsValue, T1.tblCLCreditLine_TransDate, T1.tblCLCreditLine_AccountType, T1.tblCLCreditLine_AccountNo, T1.tblCLCreditLine_VATRate, T1.tblCLCreditLine_VATValue, T1.tblCLCreditLine_VATCode, T1.tblCLCreditLine_Department, T1.tblCLCreditLine_Narrative, T1.tblCLCreditLine_CreditLine)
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
        FROM ModelsStoreContainer.tblCLCreditLine AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCLInvoices view from store table tblCLInvoice.
        ''' </summary>
        Private Function GetView258() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Six columns are passed. Status sits fourth, between TransValue and Creditor, so
            ' adding it to or removing it from the model shifts every later argument.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCLInvoices", "
    SELECT VALUE -- Constructing tblCLInvoices
        [Models.tblCLInvoice](T1.tblCLInvoice_TransID, T1.tblCLInvoice_TransDate, T1.tblCLInvoice_TransValue, T1.tblCLInvoice_Status, T1.tblCLInvoice_Creditor, T1.tblCLInvoice_CreditorRef)
    FROM (
        SELECT 
            T.TransID AS tblCLInvoice_TransID, 
            T.TransDate AS tblCLInvoice_TransDate, 
            T.TransValue AS tblCLInvoice_TransValue, 
            T.Status AS tblCLInvoice_Status, 
            T.Creditor AS tblCLInvoice_Creditor, 
            T.CreditorRef AS tblCLInvoice_CreditorRef, 
            True AS _from0
        FROM ModelsStoreContainer.tblCLInvoice AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCLInvoiceLines view from store table tblCLInvoiceLine.
        ''' </summary>
        Private Function GetView259() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Twelve columns are passed, with VATCode before VATRate and VATValue, and Narrative
            ' before Department. This is the reverse of tblCLCreditLine in both places, so the two
            ' line views must be edited separately.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCLInvoiceLines", "
    SELECT VALUE -- Constructing tblCLInvoiceLines
        [Models.tblCLInvoiceLine](T1.tblCLInvoiceLine_TransID, T1.tblCLInvoiceLine_TransLineNo, T1.tblCLInvoiceLine_GoodsValue, T1.tblCLInvoiceLine_TransDate, T1.tblCLInvoiceLine_AccountType, T1.tblCLInvoiceLine_AccountNo, T1.tblCLInvoiceLine_VATCode, T1.tblCLInvoiceLine_VATRate, T1.tblCLInvoiceLine_VATValue, T1.tblCLInvoiceLine_Narrative, T1.tblCLInvoiceLine_Department, T1.tblCLInvoiceLine_InvoiceLine)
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
        FROM ModelsStoreContainer.tblCLInvoiceLine AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCoachRoutes view from store table tblCoachRoute.
        ''' </summary>
        Private Function GetView260() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Five columns are passed, and LedgerCodeID comes last, after Archive, as the fifth
            ' constructor argument.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCoachRoutes", "
    SELECT VALUE -- Constructing tblCoachRoutes
        [Models.tblCoachRoute](T1.tblCoachRoute_CoachRoute, T1.tblCoachRoute_CoachRouteDsc, T1.tblCoachRoute_ActivityRate, T1.tblCoachRoute_Archive, T1.tblCoachRoute_LedgerCodeID)
    FROM (
        SELECT 
            T.CoachRoute AS tblCoachRoute_CoachRoute, 
            T.CoachRouteDsc AS tblCoachRoute_CoachRouteDsc, 
            T.ActivityRate AS tblCoachRoute_ActivityRate, 
            T.Archive AS tblCoachRoute_Archive, 
            T.LedgerCodeID AS tblCoachRoute_LedgerCodeID, 
            True AS _from0
        FROM ModelsStoreContainer.tblCoachRoute AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblCoachRouteStops view from store table tblCoachRouteStop.
        ''' </summary>
        Private Function GetView261() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Six columns are passed. Each stop row carries its CoachRoute value and a StopNo,
            ' followed by the description and the DepartTime and ReturnTime values, all passed
            ' through unchanged.
            result = New KeyValuePair(Of String, String)("Entities." + "tblCoachRouteStops", "
    SELECT VALUE -- Constructing tblCoachRouteStops
        [Models.tblCoachRouteStop](T1.tblCoachRouteStop_CoachRouteStop, T1.tblCoachRouteStop_CoachRoute, T1.tblCoachRouteStop_StopNo, T1.tblCoachRouteStop_CoachRouteStopDsc, T1.tblCoachRouteStop_DepartTime, T1.tblCoachRouteStop_ReturnTime)
    FROM (
        SELECT 
            T.CoachRouteStop AS tblCoachRouteStop_CoachRouteStop, 
            T.CoachRoute AS tblCoachRouteStop_CoachRoute, 
            T.StopNo AS tblCoachRouteStop_StopNo, 
            T.CoachRouteStopDsc AS tblCoachRouteStop_CoachRouteStopDsc, 
            T.DepartTime AS tblCoachRouteStop_DepartTime, 
            T.ReturnTime AS tblCoachRouteStop_ReturnTime, 
            True AS _from0
        FROM ModelsStoreContainer.tblCoachRouteStop AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactActivitySharedAttachments view from store table
        ''' tblContactActivitySharedAttachment.
        ''' </summary>
        Private Function GetView262() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Four columns are passed. AttachmentZippedImage is projected exactly as stored,
            ' because the view does no conversion of any column.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactActivitySharedAttachments", "
    SELECT VALUE -- Constructing tblContactActivitySharedAttachments
        [Models.tblContactActivitySharedAttachment](T1.tblContactActivitySharedAttachment_SharedAttachmentID, T1.tblContactActivitySharedAttachment_AttachmentZippedImage, T1.tblContactActivitySharedAttachment_AttachmentName, T1.tblContactActivitySharedAttachment_AttachmentType)
    FROM (
        SELECT 
            T.SharedAttachmentID AS tblContactActivitySharedAttachment_SharedAttachmentID, 
            T.AttachmentZippedImage AS tblContactActivitySharedAttachment_AttachmentZippedImage, 
            T.AttachmentName AS tblContactActivitySharedAttachment_AttachmentName, 
            T.AttachmentType AS tblContactActivitySharedAttachment_AttachmentType, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactActivitySharedAttachment AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactAssociations view from store table tblContactAssociation.
        ''' </summary>
        Private Function GetView263() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' ParentContactID and ChildContactID are the same kind of value, so swapping the
            ' second and third arguments would still run but would reverse the direction of every
            ' association.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactAssociations", "
    SELECT VALUE -- Constructing tblContactAssociations
        [Models.tblContactAssociation](T1.tblContactAssociation_AssociationID, T1.tblContactAssociation_ParentContactID, T1.tblContactAssociation_ChildContactID)
    FROM (
        SELECT 
            T.AssociationID AS tblContactAssociation_AssociationID, 
            T.ParentContactID AS tblContactAssociation_ParentContactID, 
            T.ChildContactID AS tblContactAssociation_ChildContactID, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactAssociation AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactDocuments view from store table tblContactDocument.
        ''' </summary>
        Private Function GetView264() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Eight columns are passed. RequiredSecurityLevel is only projected as the eighth
            ' argument; the view applies no condition on it and returns every row.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactDocuments", "
    SELECT VALUE -- Constructing tblContactDocuments
        [Models.tblContactDocument](T1.tblContactDocument_ContactDocumentID, T1.tblContactDocument_ContactID, T1.tblContactDocument_DateStamp, T1.tblContactDocument_Notes, T1.tblContactDocument_ContactDocument, T1.tblContactDocument_ContactDocumentName, T1.tblContactDocument_ContactDocumentType, T1.tblContactDocument_RequiredSecurityLevel)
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
        FROM ModelsStoreContainer.tblContactDocument AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactLists view from store table tblContactList.
        ''' </summary>
        Private Function GetView265() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' ContactListID, ContactListName and Archive become the three constructor arguments in
            ' that order.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactLists", "
    SELECT VALUE -- Constructing tblContactLists
        [Models.tblContactList](T1.tblContactList_ContactListID, T1.tblContactList_ContactListName, T1.tblContactList_Archive)
    FROM (
        SELECT 
            T.ContactListID AS tblContactList_ContactListID, 
            T.ContactListName AS tblContactList_ContactListName, 
            T.Archive AS tblContactList_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactList AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactListMembers view from store table tblContactListMember.
        ''' </summary>
        Private Function GetView266() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Three columns are passed: the member's own ID, then ContactListID, then ContactID.
            ' The last two are both identifiers, so their order must match the entity's properties
            ' exactly.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactListMembers", "
    SELECT VALUE -- Constructing tblContactListMembers
        [Models.tblContactListMember](T1.tblContactListMember_ContactListMemberID, T1.tblContactListMember_ContactListID, T1.tblContactListMember_ContactID)
    FROM (
        SELECT 
            T.ContactListMemberID AS tblContactListMember_ContactListMemberID, 
            T.ContactListID AS tblContactListMember_ContactListID, 
            T.ContactID AS tblContactListMember_ContactID, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactListMember AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the tblContactPublishProfiles view from store table tblContactPublishProfile.
        ''' </summary>
        Private Function GetView267() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Five columns are passed, with DocumentKey third and PublishMethod fourth, ahead of
            ' TextNotification.
            result = New KeyValuePair(Of String, String)("Entities." + "tblContactPublishProfiles", "
    SELECT VALUE -- Constructing tblContactPublishProfiles
        [Models.tblContactPublishProfile](T1.tblContactPublishProfile_ContactPublishProfile, T1.tblContactPublishProfile_ContactID, T1.tblContactPublishProfile_DocumentKey, T1.tblContactPublishProfile_PublishMethod, T1.tblContactPublishProfile_TextNotification)
    FROM (
        SELECT 
            T.ContactPublishProfile AS tblContactPublishProfile_ContactPublishProfile, 
            T.ContactID AS tblContactPublishProfile_ContactID, 
            T.DocumentKey AS tblContactPublishProfile_DocumentKey, 
            T.PublishMethod AS tblContactPublishProfile_PublishMethod, 
            T.TextNotification AS tblContactPublishProfile_TextNotification, 
            True AS _from0
        FROM ModelsStoreContainer.tblContactPublishProfile AS T
    ) AS T1")
            ' Returns the pair for the last set built in this class, following the same pattern as
            ' every function above.
            Return result
        End Function

    End Class
End Namespace
