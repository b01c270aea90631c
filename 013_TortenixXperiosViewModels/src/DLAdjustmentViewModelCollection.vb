' Holds the view models for DLAdjustmentModel records on top of ContactLedgerViewModelCollection,
' exposing column header labels and server load and save operations. Each label property looks for
' a user-defined description first and otherwise falls back to a localized string whose default
' text is written in the property. The three loaders fetch a model list through DLAdjustmentProxy,
' pass it to LoadListAsync and load lookups only for collections that are not dependency view
' models. UpdateListAsync sends the pending models in one call and then calls
' IncrementUpdateStages, which bumps the root view model's UpdateStages counter only while some
' item still has changes.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModelCollection
    Inherits ContactLedgerViewModelCollection

    ''' <summary>
    ''' All arguments go straight to the base collection. IsDependancyViewModel defaults to True, so
    ''' a collection built without it never calls LoadLookupsAsync from the Get...Async loaders.
    ''' Pass False for a standalone list that needs its own lookups.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub

    ''' <summary>
    ''' Every *_ColLabel property follows this pattern. The key is passed to UserGetLabelDsc, and
    ''' when that returns False the text comes from XperiosLanguage using the same key, with the
    ''' second argument as the built-in default. When UserGetLabelDsc returns True, csCol is
    ''' returned exactly as that call left it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' Starts empty, so the empty string is what comes back if UserGetLabelDsc reports
            ' success without setting a value through this variable.
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("AcademicYear", csCol)) Then csCol = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("AcademicYearTerm", csCol)) Then csCol = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("ActivityRate", csCol)) Then csCol = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property AdjReason_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("AdjReason", csCol)) Then csCol = XperiosLanguage.GetLanguageString("AdjReason", "Adj Reason")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("AuthorisedBy", csCol)) Then csCol = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("AuthorisedDate", csCol)) Then csCol = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Bursary1Amt", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Bursary2Amt", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("CreatedBy", csCol)) Then csCol = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property CreditReason_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("CreditReason", csCol)) Then csCol = XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim csCol As String = ""
            ' The key and the default text are identical here, so the column reads "Debtor" unless
            ' a user label or a translation overrides it.
            If (Not UserGetLabelDsc("Debtor", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("DiscountCodeAmt", csCol)) Then csCol = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("DiscountCodeID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim csCol As String = ""
            ' The default text is not derived from the key: the key is DiscountDsc but the
            ' fallback reads just "Discount". Keep the key unchanged when editing the wording, or
            ' user labels and translations stored under DiscountDsc stop matching.
            If (Not UserGetLabelDsc("DiscountDsc", csCol)) Then csCol = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property ExportedDate_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("ExportedDate", csCol)) Then csCol = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("GoodsValue", csCol)) Then csCol = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("InvoiceTransID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("MultiDiscount", csCol)) Then csCol = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Narrative", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("PupilID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Reference_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Reference", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Reference", "Reference")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Remission_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Remission", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("RemissionAmt", csCol)) Then csCol = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("ServiceType", csCol)) Then csCol = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("SiblingDiscount", csCol)) Then csCol = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property SourceID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("SourceID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property SourceType_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("SourceType", csCol)) Then csCol = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Subsidy", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("SubsidyAmt", csCol)) Then csCol = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("SubsidyTransLineID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property Tags_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("Tags", csCol)) Then csCol = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property TransID_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("TransID", csCol)) Then csCol = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim csCol As String = ""
            ' Unlike most defaults in this class, the three VAT fallbacks keep the key unspaced
            ' ("VATCode", "VATRate", "VATValue"). The grid shows that exact text when no user
            ' label or translation exists.
            If (Not UserGetLabelDsc("VATCode", csCol)) Then csCol = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property VATRate_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("VATRate", csCol)) Then csCol = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return csCol
        End Get
    End Property

    Public ReadOnly Property VATValue_ColLabel As String
        Get
            Dim csCol As String = ""
            If (Not UserGetLabelDsc("VATValue", csCol)) Then csCol = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return csCol
        End Get
    End Property

    ''' <summary>
    ''' Signals the root view model that this collection took part in an update stage. With no root
    ''' there is nothing to signal. Example: with three items where one model is still modified, the
    ''' count is 1, so an UpdateStages value of 2 becomes 3. With none flagged, it stays at 2.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If (RootViewModel Is Nothing) Then Return
        ' Items whose ItemModelBase is Nothing are skipped rather than dereferenced. Because
        ' UpdateListAsync calls this only after awaiting the proxy, the check sees each model's
        ' state after the server reply, not before the send.
        If (VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() = 0) Then Return
        RootViewModel.UpdateStages += 1
    End Sub

    ''' <summary>
    ''' The pending adjustment models go to the server in one proxy call, which accepts their
    ''' changes once the server succeeds.
    ''' </summary>
    Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddAndUpdateChanges) As Task(Of ServerReplyContext)
        ' Only items with a model for which IsUpdateRequired(ObjectStateAction) is True are
        ' collected. The default AddAndUpdateChanges decides which states qualify. CType assumes
        ' every such model is a DLAdjustmentModel; any other type raises InvalidCastException
        ' before anything is sent. If no item qualifies, the list is empty but is still passed to
        ' the proxy.
        Dim ModelList As New List(Of DLAdjustmentModel)(From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select CType(x.ItemModelBase, DLAdjustmentModel))
        ' A fresh proxy is created for each call and carries this collection's UseMaster setting.
        ' The reply object is returned to the caller untouched, so callers check it for server
        ' success or failure.
        Dim UpdateReply As ServerReplyContext = Await New DataProxy.DLAdjustmentProxy(UseMaster, False).UpdateDLAdjustmentModelListAsync(ModelList)
        ' This must stay after the Await. Moving it before the proxy call would count the changes
        ' being sent rather than those still pending once the reply has been handled.
        IncrementUpdateStages()
        Return UpdateReply
    End Function

    ''' <summary>
    ''' Fetches the adjustments matching both the debtor and the invoice transaction and hands the
    ''' reply to LoadListAsync. ClearList (default False) is forwarded unchanged, so whether
    ''' existing items are kept is up to LoadListAsync. The raw reply is returned so callers can
    ''' inspect it after the list has been loaded.
    ''' </summary>
    Public Async Function GetItemsByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid, ByVal InvoiceTransID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim rv = Await New DataProxy.DLAdjustmentProxy(UseMaster, False).GetDLAdjustmentModelListByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)
        Await LoadListAsync(rv, ClearList)

        ' Dependency collections skip lookup loading and leave LookupsLoaded at whatever value it
        ' already had. Only a standalone collection refreshes it here, after the list load has
        ' completed.
        If (Not Me.IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rv
    End Function
    ''' <summary>
    ''' Same flow as the debtor and invoice loader, but filtered by ledger code alone. The order is
    ''' the same: load the list, then load lookups only if this is not a dependency view model.
    ''' </summary>
    Public Async Function GetItemsByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim rv = Await New DataProxy.DLAdjustmentProxy(UseMaster, False).GetDLAdjustmentModelListByLedgerCodeAsync(LedgerCode)
        Await LoadListAsync(rv, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rv
    End Function
    ''' <summary>
    ''' Same flow again, filtered by pupil ID. Because ClearList defaults to False, calling this
    ''' repeatedly for different pupils passes False to LoadListAsync each time unless True is
    ''' passed explicitly.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim rv = Await New DataProxy.DLAdjustmentProxy(UseMaster, False).GetDLAdjustmentModelListByPupilIDAsync(PupilID)
        Await LoadListAsync(rv, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rv
    End Function
End Class
