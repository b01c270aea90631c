' Holds the invoice-line view models shown under a parent record card, fills them from
' DLInvoiceLineProxy by one key or another, and writes edited lines back to the server. Each
' GetItemsBy method fetches a list, hands it to LoadList to rebuild vmList and select, and then
' loads the lookup lists unless the collection is a dependency. A dependency collection never
' fetches lookups; its lookup properties read the same-named values from ParentViewModel instead.
' UpdateListAsync sends changed lines first as sync upserts and deletes, then as one full update,
' then refreshes each saved line's lookup model. IncrementUpdateStages and UpdateListAsync each
' add 1.0 to counters on the parent record card, so a caller can track the stages counted against
' the updates done.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class DLInvoiceLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoiceLineViewModel)

    Public ReadOnly Property Requested_Label As String
        Get
            Dim strText As String = Language.GetLanguageString("Requested_Label", "Requested Amount")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Authorised_Label As String
        Get
            Dim strText As String = Language.GetLanguageString("Authorised_Label", "Authorised Amount")
            Return strText
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when none is given, so the lookup getters
    ''' always have a parent to read from in dependency mode. IsDependancyViewModel defaults to
    ''' True, so callers must pass False to get a collection that loads its own lookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' Rebuilds vmList from a list reply. A failed reply leaves the previous items in place, and
    ''' the selection step below still runs on them.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DLInvoiceLineModel))
        If ServerReply.Success Then
            vmList.Clear()

            For Each item As DLInvoiceLineModel In ServerReply.ModelList
                ' No Add call follows. The loop only constructs each view model with this
                ' collection as its first argument, so vmList.Count after the loop depends on that
                ' constructor. The same pattern appears in LoadDependantList, GetItem and
                ' GetLookupItems.
                Dim vm As New DLInvoiceLineViewModel(Me, True, item, Nothing)
            Next

            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If

        ' Runs outside the Success test, so after a failed reply a list that still holds old rows
        ' is reselected.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Fills the list from models the caller already holds, with no server call and no lookup load.
    ''' Unlike LoadList, it swaps in a new ObservableCollection rather than clearing the old one, so
    ''' anything holding the old instance keeps the stale list. A Nothing ItemList throws when the
    ''' For Each starts.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of DLInvoiceLineModel))
        vmList = New ObservableCollection(Of DLInvoiceLineViewModel)

        For Each item As DLInvoiceLineModel In ItemList
            Dim vm As New DLInvoiceLineViewModel(Me, True, item, Nothing)
        Next

        ' Selection happens before the change notifications here, which is the reverse of the
        ' order used in LoadList.
        If vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If

        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Precondition: a line with this ID must be in vmList. FirstOrDefault otherwise yields
    ''' Nothing, and the RaisePropertyChanged call on it throws.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim result = From List As DLInvoiceLineViewModel In vmList
                     Where List.ID = ID
                     Select List

        Dim item As DLInvoiceLineViewModel = result.FirstOrDefault
        item.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds a single 1.0 to UpdateStages when at least one line is added, modified or deleted,
    ''' whatever the number of such lines. For example, three edited lines still add 1.0. Lines
    ''' without an ItemModelBase, such as those built by GetLookupItems, are never counted.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            Dim ListResult = (From DLInvoiceLineViewModel As DLInvoiceLineViewModel In vmList Where DLInvoiceLineViewModel.ItemModelBase IsNot Nothing AndAlso DLInvoiceLineViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Count
            If ListResult <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1.0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backing field used only when the collection is not a dependency; filled by LoadLookups.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    ''' <summary>
    ''' In dependency mode the getter ignores m_VATCodeLK and asks the parent for "VATCodeLK". The
    ''' setter always writes the field, so a value set in dependency mode is never read back through
    ''' this property. The other five lookup pairs below follow the same rule.
    ''' </summary>
    Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(ByVal value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Outside dependency mode, builds a fresh list on every read, keeping only entries whose
    ''' Archive is False. VATCodeLK must have been set first, normally by LoadLookups; querying a
    ''' Nothing list throws. For example, codes A (active), B (archived) and C (active) yield [A,
    ''' C].
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return (From LKVATCodeViewModel As LKVATCodeViewModel In VATCodeLK
                        Where LKVATCodeViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Public Property BursaryLK() As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(ByVal value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to BursaryLK.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return (From LKBursaryViewModel As LKBursaryViewModel In BursaryLK
                        Where LKBursaryViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Public Property RemissionLK() As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(ByVal value As List(Of LKRemissionViewModel))
            m_RemissionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to RemissionLK.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
            Else
                Return (From LKRemissionViewModel As LKRemissionViewModel In RemissionLK
                        Where LKRemissionViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Public Property DiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK")
            Else
                Return m_DiscountCodeLK
            End If
        End Get
        Set(ByVal value As List(Of LKDiscountCodeViewModel))
            m_DiscountCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to DiscountCodeLK.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK")
            Else
                Return (From LKDiscountCodeViewModel As LKDiscountCodeViewModel In DiscountCodeLK
                        Where LKDiscountCodeViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(ByVal value As List(Of LKLedgerCodeViewModel))
            m_LedgerCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to LedgerCodeLK.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
            Else
                Return (From LKLedgerCodeViewModel As LKLedgerCodeViewModel In LedgerCodeLK
                        Where LKLedgerCodeViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_UserLK As List(Of LKUserViewModel)
    Public Property UserLK() As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(ByVal value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to UserLK. This one list serves the
    ''' CreatedBy and AuthorisedBy columns, per the notifications raised in LoadLookups.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                Return (From LKUserViewModel As LKUserViewModel In UserLK
                        Where LKUserViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(ByVal value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as AvailableVATCodeLK, applied to ServiceTypeLK.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return (From LKServiceTypeViewModel As LKServiceTypeViewModel In ServiceTypeLK
                        Where LKServiceTypeViewModel.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a new instance on each read through the parameterless constructor, with no parents
    ''' set. It adds the design-time line straight into vmList rather than going through a loader.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoiceLineViewModelCollection_DesignMode As DLInvoiceLineViewModelCollection
        Get
            Dim Result As New DLInvoiceLineViewModelCollection
            Result.vmList.Add(DLInvoiceLineViewModel.DLInvoiceLineViewModel_DesignMode)
            Return Result
        End Get
    End Property

    'Translations
    Public ReadOnly Property LedgerCode_LedgerCodeRef_ColLabel As String
        Get
            ' Each label property below passes its own name as the language key, together with an
            ' English text, to Language.GetLanguageString, and reads it again on every get.
            Dim strText As String = Language.GetLanguageString("LedgerCode_LedgerCodeRef_ColLabel", "Ledger Code Ref")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Discount_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Discount_ColLabel", "Discount")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Period_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Period_ColLabel", "Period")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Cost_ColLabel", "Cost")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Bursary1_ColLabel", "Bursary 1")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Bursary2_ColLabel", "Bursary 2")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Remission_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Remission_ColLabel", "Remission")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Nett_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Nett_ColLabel", "Nett")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Invoice_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Invoice_ColLabel", "Invoice")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Line_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Line_ColLabel", "Line")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Narrative_ColLabel", "Narrative")
            Return strText
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("LedgerCode_ColLabel", "Ledger Code desc")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Code_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Code_ColLabel", "Code")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Fee_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Fee_ColLabel", "Fee")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Sub_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Sub_ColLabel", "Sub Total")
            Return strText
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("VATCode_ColLabel", "VAT Code")
            Return strText
        End Get
    End Property

    Public ReadOnly Property VAT_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("VAT_ColLabel", "VAT")
            Return strText
        End Get
    End Property

    Public ReadOnly Property Total_ColLabel As String
        Get
            Dim strText As String = Language.GetLanguageString("Total_ColLabel", "Total")
            Return strText
        End Get
    End Property

    ''' <summary>
    ''' Loads a single line by ID into the list. When the reply succeeds but carries no Model,
    ''' vmList is left as it was and no selection or notification happens. The typed reply is
    ''' returned as a ServerReplyContext whether or not it succeeded.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New DLInvoiceLineProxy
        Dim ServerReply As ServerModelReplyContext(Of DLInvoiceLineModel) = Await proxy.GetDLInvoiceLineAsync(ID, False)
        If ServerReply.Success = True Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim DLInvoiceLine As New DLInvoiceLineViewModel(Me, True, ServerReply.Model, Nothing)

                If IsDependancyViewModel = False Then
                    ' Lookups are loaded after the line is built but before the selection and
                    ' notifications, so views bound to the list see lookup data when they refresh.
                    ' LoadLookups always returns True, so LookupsLoaded ends up True.
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)
                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Every GetItemsBy method below follows the same three steps: fetch by one key, rebuild the
    ''' list through LoadList, then load lookups when not a dependency. The raw reply is returned so
    ''' the caller can check Success; the lookup load runs even when the fetch failed.
    ''' </summary>
    Public Async Function GetItemsByVATCode(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByVATCodeAsync(VATCode, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByLedgerCode(LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByLedgerCodeAsync(LedgerCode, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByBursary1(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByBursary1Async(Bursary1, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByBursary2(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByBursary2Async(Bursary2, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByRemission(Remission As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByRemissionAsync(Remission, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByDiscountCodeID(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByDiscountCodeIDAsync(DiscountCodeID, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByCreatedBy(CreatedBy As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByCreatedByAsync(CreatedBy, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByAuthorisedBy(AuthorisedBy As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByAuthorisedByAsync(AuthorisedBy, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByTransID(TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByTransIDAsync(TransID, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    Public Async Function GetItemsByServiceType(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineByServiceTypeAsync(ServiceType, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    ''' <summary>
    ''' The only loader keyed on two values. SourceType and SourceID are both passed to the proxy in
    ''' that order.
    ''' </summary>
    Public Async Function GetItemsBySourceTypeSourceID(SourceType As Byte, SourceID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim proxy As New DLInvoiceLineProxy
        Dim replycontext As ServerModelListReplyContext(Of DLInvoiceLineModel)
        replycontext = Await proxy.GetDLInvoiceLineBySourceTypeSourceIDAsync(SourceType, SourceID, False)
        LoadList(replycontext)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return replycontext
    End Function

    ''' <summary>
    ''' Saves every changed line in two passes, the sync lists first and then the full model update.
    ''' Either sync call that fails returns its reply at once, so the full update never runs after a
    ''' sync failure.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim proxy As New DLInvoiceLineProxy

        'Sync clause
        '***********
        Dim iDLInvoiceLineModelList As New List(Of syncDLInvoiceLineModel)
        Dim iDelDLInvoiceLineIDList As New List(Of Guid)
        ' Only lines with an ItemModelBase that is added, modified or deleted are looked at;
        ' unchanged lines and lookup-only lines are skipped.
        For Each DLInvoiceLineViewModel In (From ViewModel As DLInvoiceLineViewModel In vmList Where ViewModel.ItemModelBase IsNot Nothing AndAlso ViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' A line goes to the sync upsert list only when it is not deleted and has a lookup view
            ' model with ModifyProperties set. A deleted line is always sent as a delete. A changed
            ' line that meets neither test is left out of both sync lists
            ' but is still sent in the full update below.
            If DLInvoiceLineViewModel.LKDLInvoiceLineViewModel IsNot Nothing AndAlso DLInvoiceLineViewModel.LKDLInvoiceLineViewModel.ModifyProperties AndAlso Not DLInvoiceLineViewModel.ItemModelBase.IsDeleted Then
                ' The sync record copies the line's fields one by one from the view model. A field
                ' added to syncDLInvoiceLineModel must also be copied here, or it is sent with its
                ' default value.
                Dim item As New syncDLInvoiceLineModel
                With item
                    .TransLineID = DLInvoiceLineViewModel.TransLineID
                    .TransID = DLInvoiceLineViewModel.TransID
                    .TransLineNo = DLInvoiceLineViewModel.TransLineNo
                    .TransDate = DLInvoiceLineViewModel.TransDate
                    .Status = DLInvoiceLineViewModel.Status
                    .VATCode = DLInvoiceLineViewModel.VATCode
                    .VATRate = DLInvoiceLineViewModel.VATRate
                    .Cost = DLInvoiceLineViewModel.Cost
                    .Bursary1 = DLInvoiceLineViewModel.Bursary1
                    .Bursary2 = DLInvoiceLineViewModel.Bursary2
                    .Bursary1Amt = DLInvoiceLineViewModel.Bursary1Amt
                    .Bursary2Amt = DLInvoiceLineViewModel.Bursary2Amt
                    .Remission = DLInvoiceLineViewModel.Remission
                    .RemissionAmt = DLInvoiceLineViewModel.RemissionAmt
                    .DiscountCodeID = DLInvoiceLineViewModel.DiscountCodeID
                    .DiscountCodeAmt = DLInvoiceLineViewModel.DiscountCodeAmt
                    .DiscountDsc = DLInvoiceLineViewModel.DiscountDsc
                    .Discount = DLInvoiceLineViewModel.Discount
                    .GoodsValue = DLInvoiceLineViewModel.GoodsValue
                    .VATValue = DLInvoiceLineViewModel.VATValue
                    .Narrative = DLInvoiceLineViewModel.Narrative
                    .LedgerCode = DLInvoiceLineViewModel.LedgerCode
                    .CreatedBy = DLInvoiceLineViewModel.CreatedBy
                    .AuthorisedDate = DLInvoiceLineViewModel.AuthorisedDate
                    .AuthorisedBy = DLInvoiceLineViewModel.AuthorisedBy
                    .AdjReason = DLInvoiceLineViewModel.AdjReason
                    .ServiceType = DLInvoiceLineViewModel.ServiceType
                    .SourceType = DLInvoiceLineViewModel.SourceType
                    .SourceID = DLInvoiceLineViewModel.SourceID
                End With
                iDLInvoiceLineModelList.Add(item)
            ElseIf DLInvoiceLineViewModel.ItemModelBase.IsDeleted Then
                ' Deleted lines are sent to the sync delete call by TransLineID only.
                iDelDLInvoiceLineIDList.Add(DLInvoiceLineViewModel.TransLineID)
            End If
        Next

        ' Upserts are sent before deletes. For example, lines A (modified, with ModifyProperties
        ' set), B (deleted), C (added, no lookup view model) and D (unchanged) give upserts [A],
        ' deletes [B] and a full update of [A, B, C].
        If iDLInvoiceLineModelList.Count > 0 Then
            ServerReply = Await proxy.UpdateDLInvoiceLineListToSyncAsync(True, iDLInvoiceLineModelList, False)
            If ServerReply.Success = False Then Return ServerReply
        End If

        If iDelDLInvoiceLineIDList.Count > 0 Then
            ServerReply = Await proxy.DeleteDLInvoiceLineListToSyncAsync(True, iDelDLInvoiceLineIDList, False)
            If ServerReply.Success = False Then Return ServerReply
        End If
        'End Sync clause
        '***************

        Dim DLInvoiceLineModelList As List(Of DLInvoiceLineModel) = (From DLInvoiceLineViewModel As DLInvoiceLineViewModel In vmList Where DLInvoiceLineViewModel.ItemModelBase IsNot Nothing AndAlso DLInvoiceLineViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select DLInvoiceLineViewModel.ItemModel).ToList

        ' When nothing changed, no full update is sent, and the method returns either the last
        ' sync reply or the new, unfilled ServerReplyContext.
        If DLInvoiceLineModelList.Count > 0 Then
            ServerReply = Await proxy.UpdateDLInvoiceLineListAsync(DLInvoiceLineModelList, False)
            If ServerReply.Success Then
                'Maintain LK List
                For Each item As DLInvoiceLineViewModel In (From ViewModel As DLInvoiceLineViewModel In vmList Where ViewModel.ItemModelBase IsNot Nothing AndAlso ViewModel.ItemModelBase.WasAddedOrModified)
                    Dim LKReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await proxy.DLInvoiceLineLookupItemAsync(item.TransLineID, False)
                    If LKReply.Success Then
                        ' Only an existing lookup view model receives the fresh
                        ' LKDLInvoiceLineModel. A saved line without one does not get one created
                        ' here, so the reply for it is fetched and dropped.
                        If item.LKDLInvoiceLineViewModel IsNot Nothing Then
                            'Updating existing item
                            item.LKDLInvoiceLineViewModel.LKDLInvoiceLineModel = LKReply.Model
                        End If
                    End If
                Next
            End If

            ' Counts one finished update whenever a full update was attempted, including one whose
            ' reply failed. This pairs with the single stage added by IncrementUpdateStages.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1.0
            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' LookupsLoaded is set to True before any await, so a second call, including one made while
    ''' this call is still awaiting the server, returns True at once and loads nothing. A dependency
    ''' collection also returns True without fetching, because its lookup getters read from the
    ''' parent. The function returns True on every path, even when every fetch failed.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then
            Return True
        Else
            LookupsLoaded = True
        End If

        If IsDependancyViewModel = True Then
            Return True
        End If

        'Update the Lookups
        Dim proxy As VATCodeProxy
        Dim ServerReply As ServerLKModelListReplyContext(Of LKVATCodeModel)
        'VATCodeLK
        proxy = New VATCodeProxy
        ' Fetches are awaited one after another. A failure in one lookup does not stop the rest;
        ' it only leaves that lookup empty.
        ServerReply = Await proxy.VATCodeLookupAsync("", False)
        Dim VATCodeVMList As New List(Of LKVATCodeViewModel)
        If ServerReply.Success Then
            For Each item As LKVATCodeModel In ServerReply.ModelList
                Dim ViewModel As New LKVATCodeViewModel
                ViewModel.LKVATCodeModel = item
                VATCodeVMList.Add(ViewModel)
            Next
            VATCodeLK = VATCodeVMList
        Else
            ' A failed fetch stores an empty list rather than leaving Nothing, so
            ' AvailableVATCodeLK can still run its query without throwing.
            VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        ' The Available list is raised because it is rebuilt from the new VATCodeLK on its next
        ' read. The display-name notification tells bound cells to look up their text again.
        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")
        Me.RaisePropertyChanged("VATCode_DisplayName")

        'BursaryLK
        Dim proxy_1 As BursaryProxy
        Dim ServerReply_1 As ServerLKModelListReplyContext(Of LKBursaryModel)
        proxy_1 = New BursaryProxy
        ServerReply_1 = Await proxy_1.BursaryLookupAsync("", False)
        Dim BursaryVMList As New List(Of LKBursaryViewModel)
        If ServerReply_1.Success Then
            For Each item As LKBursaryModel In ServerReply_1.ModelList
                Dim ViewModel As New LKBursaryViewModel
                ViewModel.LKBursaryModel = item
                BursaryVMList.Add(ViewModel)
            Next
            BursaryLK = BursaryVMList
        Else
            ' On failure, stores an empty list for the same reason as VATCodeLK above.
            BursaryLK = New List(Of LKBursaryViewModel)
        End If
        Me.RaisePropertyChanged("AvailableBursaryLK")
        ' One bursary lookup serves two columns, so both Bursary1 and Bursary2 display names are
        ' raised.
        Me.RaisePropertyChanged("Bursary_DisplayName")
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")

        'RemissionLK
        Dim proxy_2 As RemissionProxy
        Dim ServerReply_2 As ServerLKModelListReplyContext(Of LKRemissionModel)
        proxy_2 = New RemissionProxy
        ServerReply_2 = Await proxy_2.RemissionLookupAsync("", False)
        Dim RemissionVMList As New List(Of LKRemissionViewModel)
        If ServerReply_2.Success Then
            For Each item As LKRemissionModel In ServerReply_2.ModelList
                Dim ViewModel As New LKRemissionViewModel
                ViewModel.LKRemissionModel = item
                RemissionVMList.Add(ViewModel)
            Next
            RemissionLK = RemissionVMList
        Else
            ' On failure, stores an empty list so AvailableRemissionLK does not query Nothing.
            RemissionLK = New List(Of LKRemissionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableRemissionLK")
        Me.RaisePropertyChanged("Remission_DisplayName")
        Me.RaisePropertyChanged("Remission_DisplayName")

        'DiscountCodeLK
        Dim proxy_3 As DiscountCodeProxy
        Dim ServerReply_3 As ServerLKModelListReplyContext(Of LKDiscountCodeModel)
        proxy_3 = New DiscountCodeProxy
        ServerReply_3 = Await proxy_3.DiscountCodeLookupAsync("", False)
        Dim DiscountCodeVMList As New List(Of LKDiscountCodeViewModel)
        If ServerReply_3.Success Then
            For Each item As LKDiscountCodeModel In ServerReply_3.ModelList
                Dim ViewModel As New LKDiscountCodeViewModel
                ViewModel.LKDiscountCodeModel = item
                DiscountCodeVMList.Add(ViewModel)
            Next
            DiscountCodeLK = DiscountCodeVMList
        Else
            DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableDiscountCodeLK")
        Me.RaisePropertyChanged("DiscountCode_DisplayName")
        ' The line's field is DiscountCodeID, so both the generic and the ID-based display-name
        ' notifications are raised.
        Me.RaisePropertyChanged("DiscountCodeID_DisplayName")

        'LedgerCodeLK
        Dim proxy_4 As LedgerCodeProxy
        Dim ServerReply_4 As ServerLKModelListReplyContext(Of LKLedgerCodeModel)
        proxy_4 = New LedgerCodeProxy
        ServerReply_4 = Await proxy_4.LedgerCodeLookupAsync("", False)
        Dim LedgerCodeVMList As New List(Of LKLedgerCodeViewModel)
        If ServerReply_4.Success Then
            For Each item As LKLedgerCodeModel In ServerReply_4.ModelList
                Dim ViewModel As New LKLedgerCodeViewModel
                ViewModel.LKLedgerCodeModel = item
                LedgerCodeVMList.Add(ViewModel)
            Next
            LedgerCodeLK = LedgerCodeVMList
        Else
            ' On failure, stores an empty list so AvailableLedgerCodeLK does not query Nothing.
            LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableLedgerCodeLK")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")

        'UserLK
        Dim proxy_5 As UserProxy
        Dim ServerReply_5 As ServerLKModelListReplyContext(Of LKUserModel)
        proxy_5 = New UserProxy
        ServerReply_5 = Await proxy_5.UserLookupAsync("", False)
        Dim UserVMList As New List(Of LKUserViewModel)
        If ServerReply_5.Success Then
            For Each item As LKUserModel In ServerReply_5.ModelList
                Dim ViewModel As New LKUserViewModel
                ViewModel.LKUserModel = item
                UserVMList.Add(ViewModel)
            Next
            UserLK = UserVMList
        Else
            UserLK = New List(Of LKUserViewModel)
        End If
        Me.RaisePropertyChanged("AvailableUserLK")
        ' One user lookup backs both the CreatedBy and AuthorisedBy columns, so three display-name
        ' notifications follow.
        Me.RaisePropertyChanged("User_DisplayName")
        Me.RaisePropertyChanged("CreatedBy_DisplayName")
        Me.RaisePropertyChanged("AuthorisedBy_DisplayName")

        'ServiceTypeLK
        Dim proxy_6 As ServiceTypeProxy
        Dim ServerReply_6 As ServerLKModelListReplyContext(Of LKServiceTypeModel)
        proxy_6 = New ServiceTypeProxy
        ServerReply_6 = Await proxy_6.ServiceTypeLookupAsync("", False)
        Dim ServiceTypeVMList As New List(Of LKServiceTypeViewModel)
        If ServerReply_6.Success Then
            For Each item As LKServiceTypeModel In ServerReply_6.ModelList
                Dim ViewModel As New LKServiceTypeViewModel
                ViewModel.LKServiceTypeModel = item
                ServiceTypeVMList.Add(ViewModel)
            Next
            ServiceTypeLK = ServiceTypeVMList
        Else
            ' On failure, stores an empty list so AvailableServiceTypeLK does not query Nothing.
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableServiceTypeLK")
        Me.RaisePropertyChanged("ServiceType_DisplayName")
        Me.RaisePropertyChanged("ServiceType_DisplayName")

        Return True
    End Function

    ''' <summary>
    ''' Fills the list from lookup rows whose TransID matches ID, not from full models. The filter
    ''' is a text clause built by joining the ID's string form into TransID='...'.
    ''' </summary>
    Public Async Function GetLookupItems(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New DLInvoiceLineProxy
        Dim ServerReply As ServerLKModelListReplyContext(Of LKDLInvoiceLineModel) = Await proxy.DLInvoiceLineLookupAsync("TransID='" & ID.ToString & "'", False)

        If ServerReply.Success = True Then
            ' The list is cleared only on success; a failed reply leaves the current rows and
            ' selection untouched.
            vmList.Clear()

            For Each item As LKDLInvoiceLineModel In ServerReply.ModelList
                ' Each line gets Nothing for its model and a lookup view model wrapping the row.
                ' Since these lines have no ItemModelBase, UpdateListAsync and
                ' IncrementUpdateStages skip them.
                Dim ViewModel As New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = item})
            Next
            SetSelected(-1, True)
        End If
        ' The typed lookup reply is turned into a plain ServerReplyContext for the caller. No
        ' lookups are loaded here, unlike the GetItemsBy methods.
        Return ServerReply.ToServerReplyContext
    End Function

#Region "FKList"
#End Region

End Class
