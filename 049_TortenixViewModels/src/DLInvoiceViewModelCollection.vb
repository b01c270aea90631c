' Keeps the list of invoice view models behind an invoice grid, loads it from the DLInvoiceProxy,
' and writes its changes back. Rows come in through LoadList, LoadDependantList or the GetItem and
' GetLookup calls. Each path clears or replaces vmList, builds one DLInvoiceViewModel per model,
' then calls SetSelected and raises change notices. A non-dependency collection fetches eight LK
' lists itself in LoadLookups; a dependency collection reads them by name from ParentViewModel.
' UpdateListAsync sends sync records, sync deletions and then the full changed models, stopping at
' the first failed reply.
Imports System.Collections.ObjectModel
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.Models
Imports Tortenix.Core.Enums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Holds the invoice rows and resolves LK lists and column labels for them. The
''' IsDependancyViewModel flag decides whether the LK lists belong to this instance or are borrowed
''' from ParentViewModel, so the same class serves both a top-level grid and a grid nested inside
''' another view model.
''' </summary>
Public Class DLInvoiceViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoiceViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Builds a bare collection with no parents. The design-mode property uses it; with no
    ''' ParentRecordCardViewModel, IncrementUpdateStages and the progress step in UpdateListAsync do
    ''' nothing.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the record card takes its place, so a dependency collection
    ''' always has a parent to read its LK lists from. IsDependancyViewModel defaults to True, so
    ''' callers that want this instance to load its own lookups must pass False.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the rows from a list reply. On a failed reply vmList is kept as it was and no
    ''' notices are raised, but SetSelected still runs if old rows remain.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DLInvoiceModel))

        If ServerReply.Success Then

            vmList.Clear()

            ' Each new view model gets Me as its first argument and is not added to vmList here.
            ' The count check below reads vmList after the loop.
            For Each ItemModel As DLInvoiceModel In ServerReply.ModelList

                Dim DLInvoiceViewModel As New DLInvoiceViewModel(Me, True, ItemModel, Nothing)

            Next

            ' Both names are raised because vmFilteredList is read by bindings separately from
            ' vmList.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        ' SetSelected is only reached when there is at least one row, so an empty reply leaves no
        ' selection call.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Used when a parent already holds the child models, as GetItem does for invoice lines. A new
    ''' ObservableCollection replaces vmList rather than clearing it. Anything still holding the old
    ''' instance keeps its old rows, which is why vmList is raised afterwards. Unlike LoadList there
    ''' is no success check, so ItemList must not be Nothing.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of DLInvoiceModel))

        vmList = New ObservableCollection(Of DLInvoiceViewModel)

        For Each ItemModel As DLInvoiceModel In ItemList

            Dim DLInvoiceViewModel As New DLInvoiceViewModel(Me, True, ItemModel, Nothing)

        Next

        ' Selection is set before the notices here, the reverse of LoadList's order.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub
    ''' <summary>
    ''' Finds the row whose ID matches and raises a change for it with an empty name. The lookup
    ''' uses FirstOrDefault, so ID must belong to a row in vmList.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim Item As DLInvoiceViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        Item.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' Adds one stage to the record card when any row has pending changes, whatever their number.
    ''' For example, three modified rows and one deleted row give UpdatedCount 4, but UpdateStages
    ''' still goes up by only 1. With no changed rows it stays the same.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        '''Ignore if Dependant
        If ParentRecordCardViewModel Is Nothing Then Exit Sub

        ' Rows with no ItemModelBase are skipped; lookup-only rows built by GetLookupItem or
        ' GetLookupInvoicesByDebtor have none.
        Dim UpdatedCount As Integer = vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count

        If UpdatedCount <> 0 Then

            ParentRecordCardViewModel.UpdateStages += 1

        End If

    End Sub

#Region "Lookup"

    ''' <summary>
    ''' Backing list used only when this collection is not a dependency. In dependency mode the
    ''' setter still writes here, but the getter never reads it.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' In dependency mode the list comes from ParentViewModel under the same property name, so the
    ''' parent must expose a matching value.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the non-archived subset for pick lists. For example, five academic years with two
    ''' archived return three. Outside dependency mode AcademicYearLK must already be set, which
    ''' LoadLookups does even when the server call fails.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK: own field outside dependency mode, ParentViewModel's value
    ''' inside it.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived VAT codes; outside dependency mode this needs VATCodeLK set by LoadLookups
    ''' first.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return VATCodeLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for bursaries.
    ''' </summary>
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived bursaries, filtered on each read so a changed Archive flag shows on the next
    ''' get.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return BursaryLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for remissions.
    ''' </summary>
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            m_RemissionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived remissions; each read builds a new list with ToList.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
            Else
                Return RemissionLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for discount codes.
    ''' </summary>
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK")
            Else
                Return m_DiscountCodeLK
            End If
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            m_DiscountCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived discount codes; outside dependency mode DiscountCodeLK must not be Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK")
            Else
                Return DiscountCodeLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for ledger codes.
    ''' </summary>
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            m_LedgerCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived ledger codes, read from the parent by name in dependency mode.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
            Else
                Return LedgerCodeLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for users.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived users; outside dependency mode this needs UserLK set by LoadLookups first.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                Return UserLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as AcademicYearLK for service types.
    ''' </summary>
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Non-archived service types; this is the last of the eight LK lists that LoadLookups fills.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get

            ''''Only do this in dependency injection mode

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return ServiceTypeLK.Where(Function(x) x.Archive = False).ToList
            End If

        End Get
    End Property

#End Region

#Region "Design Mode"

    ''' <summary>
    ''' Builds a fresh collection on each read, with one sample invoice added straight to vmList. It
    ''' uses the parameterless constructor, so it has no parent view models.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoiceViewModelCollection_DesignMode As DLInvoiceViewModelCollection
        Get

            Dim ListViewModel As New DLInvoiceViewModelCollection
            ListViewModel.vmList.Add(DLInvoiceViewModel.DLInvoiceViewModel_DesignMode)

            Return ListViewModel

        End Get
    End Property

#End Region

#Region "Public View Labels"

    ''' <summary>
    ''' Each label asks Language for a keyed string and falls back to the given English text.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_ColLabel As String
        Get
            Return Language.GetLanguageString("LedgerCode_LedgerCodeRef_ColLabel", "Ledger Code Ref")
        End Get
    End Property
    Public ReadOnly Property Discount_ColLabel As String
        Get
            Return Language.GetLanguageString("Discount_ColLabel", "Discount")
        End Get
    End Property
    Public ReadOnly Property Period_ColLabel As String
        Get
            Return Language.GetLanguageString("Period_ColLabel", "Period")
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return Language.GetLanguageString("Cost_ColLabel", "Cost")
        End Get
    End Property
    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Return Language.GetLanguageString("Bursary1_ColLabel", "Bursary 1")
        End Get
    End Property
    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Return Language.GetLanguageString("Bursary2_ColLabel", "Bursary 2")
        End Get
    End Property
    Public ReadOnly Property Remission_ColLabel As String
        Get
            Return Language.GetLanguageString("Remission_ColLabel", "Remission")
        End Get
    End Property
    Public ReadOnly Property Nett_ColLabel As String
        Get
            Return Language.GetLanguageString("Nett_ColLabel", "Nett")
        End Get
    End Property
    Public ReadOnly Property Invoice_ColLabel As String
        Get
            Return Language.GetLanguageString("Invoice_ColLabel", "Invoice")
        End Get
    End Property
    Public ReadOnly Property Line_ColLabel As String
        Get
            Return Language.GetLanguageString("Line_ColLabel", "Line")
        End Get
    End Property
    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return Language.GetLanguageString("Narrative_ColLabel", "Narrative")
        End Get
    End Property
    Public ReadOnly Property LedgerCode_ColLabel As String
        Get
            Return Language.GetLanguageString("LedgerCode_ColLabel", "Ledger Code desc")
        End Get
    End Property
    Public ReadOnly Property Code_ColLabel As String
        Get
            Return Language.GetLanguageString("Code_ColLabel", "Code")
        End Get
    End Property
    Public ReadOnly Property Fee_ColLabel As String
        Get
            Return Language.GetLanguageString("Fee_ColLabel", "Fee")
        End Get
    End Property
    Public ReadOnly Property Sub_ColLabel As String
        Get
            Return Language.GetLanguageString("Sub_ColLabel", "Sub Total")
        End Get
    End Property
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Return Language.GetLanguageString("VATCode_ColLabel", "VAT Code")
        End Get
    End Property
    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return Language.GetLanguageString("VAT_ColLabel", "VAT")
        End Get
    End Property
    Public ReadOnly Property Total_ColLabel As String
        Get
            Return Language.GetLanguageString("Total_ColLabel", "Total")
        End Get
    End Property
    ''' <summary>
    ''' This and the next four labels return fixed text and do not go through Language.
    ''' </summary>
    Public ReadOnly Property TransNo_ColLabel As String
        Get
            Return "TransNo"
        End Get
    End Property
    Public ReadOnly Property TransDate_ColLabel As String
        Get
            Return "Date"
        End Get
    End Property
    Public ReadOnly Property TransValue_ColLabel As String
        Get
            Return "Value"
        End Get
    End Property
    Public ReadOnly Property Outstanding_ColLabel As String
        Get
            Return "Outstanding"
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel As String
        Get
            Return "Status"
        End Get
    End Property

#End Region

#Region "Server Calls"

    ''' <summary>
    ''' Loads one invoice with the dependants named by the flag. It replaces vmList only when the
    ''' reply succeeds and carries a model; otherwise the rows are kept. The reply is returned in
    ''' every case.
    ''' </summary>
    Public Async Function GetItem(ID As Guid, DLInvoiceDependantsFlag As DLInvoiceDependantEnum) As Task(Of ServerReplyContext)

        Dim DLInvoiceProxy As New DLInvoiceProxy

        Dim ServerReply As ServerModelReplyContext(Of DLInvoiceModel) = Await DLInvoiceProxy.GetDLInvoiceAsync(ID, DLInvoiceDependantsFlag, False)
        If ServerReply.Success Then

            If ServerReply.Model IsNot Nothing Then

                vmList.Clear()

                Dim DLInvoiceViewModel As New DLInvoiceViewModel(Me, True, ServerReply.Model, Nothing)
                ' The flag is a bit mask: And keeps only the LINES bit, and a nonzero result
                ' counts as True. For example, a mask with LINES plus another bit still loads the
                ' lines, while a mask without LINES leaves the line collection unfilled.
                If DLInvoiceDependantsFlag And DLInvoiceDependantEnum.LINES Then DLInvoiceViewModel.DLInvoiceLineViewModelCollection.LoadDependantList(ServerReply.Model.DLInvoiceLineModels)

                ' Only a non-dependency collection loads LK lists; a dependency one reads them
                ' through ParentViewModel.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If
        Return ServerReply

    End Function

    ''' <summary>
    ''' LoadList applies the reply, so a failed reply leaves the rows unchanged. LK lists still load
    ''' outside dependency mode, and LoadLookups returns at once after its first call.
    ''' </summary>
    Public Async Function GetItemsByAcademicYear(AcademicYear As Guid, IncludeDLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))

        Dim DLInvoiceProxy As New DLInvoiceProxy

        Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel) = Await DLInvoiceProxy.GetDLInvoiceByAcademicYearAsync(AcademicYear, IncludeDLInvoiceDependantsMask, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByAcademicYear, but selects invoices by debtor.
    ''' </summary>
    Public Async Function GetItemsByDebtor(Debtor As Guid, IncludeDLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))

        Dim DLInvoiceProxy As New DLInvoiceProxy

        Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel) = Await DLInvoiceProxy.GetDLInvoiceByDebtorAsync(Debtor, IncludeDLInvoiceDependantsMask, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply

    End Function

    ''' <summary>
    ''' Saves changed rows in three server steps: sync records, then sync deletions, then the full
    ''' models. Each step that fails returns its reply at once, so later steps are skipped. If no
    ''' row has changes, a new ServerReplyContext is returned without any server call. For example,
    ''' rows A (modified, LK view model with ModifyProperties set), B (deleted) and C (added, no LK
    ''' view model) give a sync list of [A], a delete list of [B] and an update list of [A, B, C].
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim DLInvoiceProxy As New DLInvoiceProxy
        Dim SyncDLInvoiceModelList As New List(Of syncDLInvoiceModel)
        Dim DeleteList As New List(Of Guid)
        For Each ItemViewModel As DLInvoiceViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' An item takes the sync path only when it is not deleted and has a lookup view
            ' model with ModifyProperties set. Only items outside that path can go to
            ' DeleteList. A deleted item is therefore sent as a sync deletion rather than a
            ' sync record.
            Select Case Not ItemViewModel.ItemModelBase.IsDeleted AndAlso ItemViewModel.LKDLInvoiceViewModel IsNot Nothing AndAlso ItemViewModel.LKDLInvoiceViewModel.ModifyProperties
                Case True

                    '''Create SyncModel

                    Dim SyncModel As New syncDLInvoiceModel
                    With SyncModel
                        .TransID = ItemViewModel.TransID
                        .TransNo = ItemViewModel.TransNo
                        .TransDate = ItemViewModel.TransDate
                        .Debtor = ItemViewModel.Debtor
                        .TransValue = ItemViewModel.TransValue
                        .PaidValue = ItemViewModel.PaidValue
                        .Status = ItemViewModel.Status
                        .OrderNo = ItemViewModel.OrderNo
                        .InvoiceHeading = ItemViewModel.InvoiceHeading
                        .AcademicYear = ItemViewModel.AcademicYear
                        ' InvoiceType is read through Value, so every row on the sync path must
                        ' have an invoice type set.
                        .InvoiceType = ItemViewModel.InvoiceType.Value
                    End With
                    SyncDLInvoiceModelList.Add(SyncModel)
                Case Else
                    If ItemViewModel.ItemModelBase.IsDeleted Then

                        DeleteList.Add(ItemViewModel.TransID)

                    End If
            End Select
        Next
        ' Both sync calls are made only for non-empty lists, so a save with no sync rows goes
        ' straight to the full update.
        If SyncDLInvoiceModelList.Count > 0 Then

            ServerReply = Await DLInvoiceProxy.UpdateDLInvoiceListToSyncAsync(True, SyncDLInvoiceModelList, False)
            If Not ServerReply.Success Then Return ServerReply

        End If
        If DeleteList.Count > 0 Then

            ServerReply = Await DLInvoiceProxy.DeleteDLInvoiceListToSyncAsync(True, DeleteList, False)
            If Not ServerReply.Success Then Return ServerReply

        End If

        ' Built from the same changed-row filter as the loop, so rows already sent as sync records
        ' or sync deletions are sent again here as full models.
        Dim UpdateList As List(Of DLInvoiceModel) = vmList.Where(Function(DLInvoiceViewModel) DLInvoiceViewModel.ItemModelBase IsNot Nothing AndAlso DLInvoiceViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(DLInvoiceViewModel) DLInvoiceViewModel.ItemModel).ToList
        If UpdateList.Count > 0 Then

            ServerReply = Await DLInvoiceProxy.UpdateDLInvoiceListAsync(UpdateList, False)
            If ServerReply.Success Then

                ' After a successful update, each added or modified row has its LK model reloaded
                ' from the server. This is one awaited call per row, in order. A failed reply, or
                ' a row without an LK view model, keeps its old LK model.
                For Each ItemViewModel As DLInvoiceViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    Dim LKDLInvoiceReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await DLInvoiceProxy.DLInvoiceLookupItemAsync(ItemViewModel.TransID, False)
                    If LKDLInvoiceReply.Success AndAlso ItemViewModel.LKDLInvoiceViewModel IsNot Nothing Then ItemViewModel.LKDLInvoiceViewModel.LKDLInvoiceModel = LKDLInvoiceReply.Model

                Next

            End If

            '''Update Progress
            If ParentRecordCardViewModel IsNot Nothing Then
                ' Progress goes up once per non-empty update, whether or not the update call
                ' succeeded, but never for the empty case.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Sets LookupsLoaded before the first await, so a second call made while the fetches are still
    ''' running returns True at once. Later calls never fetch again. A dependency collection sets
    ''' the flag and fetches nothing. The function always returns True, and callers store that in
    ''' LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then
            LookupsLoaded = True

            If IsDependancyViewModel = False Then

                ' The eight LK lists are fetched one after another, each awaited before the next
                ' starts, so the total wait is the sum of all eight calls.
                Dim AcademicYearProxy As New AcademicYearProxy
                Dim AcademicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await AcademicYearProxy.AcademicYearLookupAsync("", False)
                Dim AcademicYearModelList As New List(Of LKAcademicYearViewModel)

                If AcademicYearReply.Success Then

                    For Each AcademicYearModel As LKAcademicYearModel In AcademicYearReply.ModelList

                        Dim LKAcademicYearViewModel As New LKAcademicYearViewModel
                        LKAcademicYearViewModel.LKAcademicYearModel = AcademicYearModel
                        AcademicYearModelList.Add(LKAcademicYearViewModel)

                    Next

                    AcademicYearLK = AcademicYearModelList

                Else

                    ' A failed reply still leaves an empty list, so AvailableAcademicYearLK can
                    ' filter it without meeting Nothing. The flag is already set, so this list is
                    ' not fetched again later.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")
                RaisePropertyChanged("AcademicYear_DisplayName")

                Dim VATCodeProxy As New VATCodeProxy
                Dim VATCodeReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False)
                Dim VATCodeModelList As New List(Of LKVATCodeViewModel)

                If VATCodeReply.Success Then

                    For Each VATCodeModel As LKVATCodeModel In VATCodeReply.ModelList

                        Dim LKVATCodeViewModel As New LKVATCodeViewModel
                        LKVATCodeViewModel.LKVATCodeModel = VATCodeModel
                        VATCodeModelList.Add(LKVATCodeViewModel)

                    Next

                    VATCodeLK = VATCodeModelList

                Else

                    ' Same fallback: an empty VAT list on failure keeps AvailableVATCodeLK from
                    ' reading Nothing.
                    VATCodeLK = New List(Of LKVATCodeViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableVATCodeLK")
                RaisePropertyChanged("VATCode_DisplayName")
                RaisePropertyChanged("VATCode_DisplayName")

                Dim BursaryProxy As New BursaryProxy
                Dim BursaryReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupAsync("", False)
                Dim BursaryModelList As New List(Of LKBursaryViewModel)

                If BursaryReply.Success Then

                    For Each BursaryModel As LKBursaryModel In BursaryReply.ModelList

                        Dim LKBursaryViewModel As New LKBursaryViewModel
                        LKBursaryViewModel.LKBursaryModel = BursaryModel
                        BursaryModelList.Add(LKBursaryViewModel)

                    Next

                    BursaryLK = BursaryModelList

                Else

                    ' An empty bursary list on failure keeps AvailableBursaryLK usable.
                    BursaryLK = New List(Of LKBursaryViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableBursaryLK")
                RaisePropertyChanged("Bursary_DisplayName")
                RaisePropertyChanged("Bursary1_DisplayName")

                Dim RemissionProxy As New RemissionProxy
                Dim RemissionReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await RemissionProxy.RemissionLookupAsync("", False)
                Dim RemissionModelList As New List(Of LKRemissionViewModel)

                If RemissionReply.Success Then

                    For Each RemissionModel As LKRemissionModel In RemissionReply.ModelList

                        Dim LKRemissionViewModel As New LKRemissionViewModel
                        LKRemissionViewModel.LKRemissionModel = RemissionModel
                        RemissionModelList.Add(LKRemissionViewModel)

                    Next

                    RemissionLK = RemissionModelList

                Else

                    ' An empty remission list on failure keeps AvailableRemissionLK usable.
                    RemissionLK = New List(Of LKRemissionViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableRemissionLK")
                RaisePropertyChanged("Remission_DisplayName")
                RaisePropertyChanged("Remission_DisplayName")

                Dim DiscountCodeProxy As New DiscountCodeProxy
                Dim DiscountCodeReply As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await DiscountCodeProxy.DiscountCodeLookupAsync("", False)
                Dim DiscountCodeModelList As New List(Of LKDiscountCodeViewModel)

                If DiscountCodeReply.Success Then

                    For Each DiscountCodeModel As LKDiscountCodeModel In DiscountCodeReply.ModelList

                        Dim LKDiscountCodeViewModel As New LKDiscountCodeViewModel
                        LKDiscountCodeViewModel.LKDiscountCodeModel = DiscountCodeModel
                        DiscountCodeModelList.Add(LKDiscountCodeViewModel)

                    Next

                    DiscountCodeLK = DiscountCodeModelList

                Else

                    ' An empty discount code list on failure keeps AvailableDiscountCodeLK usable.
                    DiscountCodeLK = New List(Of LKDiscountCodeViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableDiscountCodeLK")
                RaisePropertyChanged("DiscountCode_DisplayName")
                RaisePropertyChanged("DiscountCodeID_DisplayName")

                Dim LedgerCodeProxy As New LedgerCodeProxy
                Dim LedgerCodeReply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await LedgerCodeProxy.LedgerCodeLookupAsync("", False)
                Dim LedgerCodeModelList As New List(Of LKLedgerCodeViewModel)

                If LedgerCodeReply.Success Then

                    For Each LedgerCodeModel As LKLedgerCodeModel In LedgerCodeReply.ModelList

                        Dim LKLedgerCodeViewModel As New LKLedgerCodeViewModel
                        LKLedgerCodeViewModel.LKLedgerCodeModel = LedgerCodeModel
                        LedgerCodeModelList.Add(LKLedgerCodeViewModel)

                    Next

                    LedgerCodeLK = LedgerCodeModelList

                Else

                    ' An empty ledger code list on failure keeps AvailableLedgerCodeLK usable.
                    LedgerCodeLK = New List(Of LKLedgerCodeViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableLedgerCodeLK")
                RaisePropertyChanged("LedgerCode_DisplayName")
                RaisePropertyChanged("LedgerCode_DisplayName")

                Dim UserProxy As New UserProxy
                Dim UserReply As ServerLKModelListReplyContext(Of LKUserModel) = Await UserProxy.UserLookupAsync("", False)
                Dim UserModelList As New List(Of LKUserViewModel)

                If UserReply.Success Then

                    For Each UserModel As LKUserModel In UserReply.ModelList

                        Dim LKUserViewModel As New LKUserViewModel
                        LKUserViewModel.LKUserModel = UserModel
                        UserModelList.Add(LKUserViewModel)

                    Next

                    UserLK = UserModelList

                Else

                    ' An empty user list on failure keeps AvailableUserLK usable.
                    UserLK = New List(Of LKUserViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableUserLK")
                RaisePropertyChanged("User_DisplayName")
                RaisePropertyChanged("CreatedBy_DisplayName")

                Dim ServiceTypeProxy As New ServiceTypeProxy
                Dim ServiceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False)
                Dim ServiceTypeModelList As New List(Of LKServiceTypeViewModel)

                If ServiceTypeReply.Success Then

                    For Each ServiceTypeModel As LKServiceTypeModel In ServiceTypeReply.ModelList

                        Dim LKServiceTypeViewModel As New LKServiceTypeViewModel
                        LKServiceTypeViewModel.LKServiceTypeModel = ServiceTypeModel
                        ServiceTypeModelList.Add(LKServiceTypeViewModel)

                    Next

                    ServiceTypeLK = ServiceTypeModelList

                Else

                    ' An empty service type list on failure keeps AvailableServiceTypeLK usable.
                    ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                End If

                '''RaisePropertyChanged
                RaisePropertyChanged("AvailableServiceTypeLK")
                RaisePropertyChanged("ServiceType_DisplayName")
                RaisePropertyChanged("ServiceType_DisplayName")

            End If
        End If
        Return True

    End Function
    ''' <summary>
    ''' Builds a single row from the LK model alone, with no full invoice model. Such a row has no
    ''' ItemModelBase, so IncrementUpdateStages and UpdateListAsync skip it. On a failed reply the
    ''' rows are not cleared.
    ''' </summary>
    Public Async Function GetLookupItem(ID As Guid, Optional LoadLines As Boolean = False) As Task(Of ServerReplyContext)

        Dim DLInvoiceProxy As New DLInvoiceProxy

        Dim ServerReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await DLInvoiceProxy.DLInvoiceLookupItemAsync(ID, False)
        If ServerReply.Success Then

            vmList.Clear()

            Dim LKDLInvoiceViewModel As New LKDLInvoiceViewModel
            LKDLInvoiceViewModel.LKDLInvoiceModel = ServerReply.Model

            Dim DLInvoiceViewModel As New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoiceViewModel)
            SetSelected(-1, True)

            ' With LoadLines, the invoice gets a new line collection marked as a dependency whose
            ' parent is the invoice view model. That line collection reads its LK lists through
            ' that invoice view model, not through this collection.
            If LoadLines Then

                LookupsLoaded = Await LoadLookups()

                DLInvoiceViewModel.DLInvoiceLineViewModelCollection = New DLInvoiceLineViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, DLInvoiceViewModel, True)

                Dim DLInvoiceLineProxy As New DLInvoiceLineProxy
                ' The invoice ID is passed as the TransID for the line query, and each line view
                ' model is built with the new line collection as its first argument.
                Dim DLInvoiceLineReply As ServerModelListReplyContext(Of LKDLInvoiceLineModel) = Await DLInvoiceLineProxy.DLInvoiceLineLookupByTransIDAsync(ID, False)
                If DLInvoiceLineReply.Success Then
                    For Each DLInvoiceLineModel As LKDLInvoiceLineModel In DLInvoiceLineReply.ModelList
                        Dim LKDLInvoiceLineViewModel As New LKDLInvoiceLineViewModel
                        LKDLInvoiceLineViewModel.LKDLInvoiceLineModel = DLInvoiceLineModel
                        Dim DLInvoiceLineViewModel As New DLInvoiceLineViewModel(DLInvoiceViewModel.DLInvoiceLineViewModelCollection, True, Nothing, LKDLInvoiceLineViewModel)
                    Next
                Else
                    ' A failed line fetch is copied into the invoice reply, so the caller sees an
                    ' error even though the invoice row was built.
                    ServerReply.SetError(DLInvoiceLineReply.ErrorContext, "")
                End If

            End If

        End If
        Return ServerReply

    End Function
    ''' <summary>
    ''' Replaces the rows with lookup-only invoices for one debtor. It calls RefreshCollectionList
    ''' instead of raising vmList notices and does not load LK lists. On a failed reply the rows are
    ''' left unchanged.
    ''' </summary>
    Public Async Function GetLookupInvoicesByDebtor(Debtor As Guid) As Task(Of ServerReplyContext)

        Dim DLInvoiceProxy As New DLInvoiceProxy

        Dim ServerReply As ServerModelListReplyContext(Of LKDLInvoiceModel) = Await DLInvoiceProxy.DLInvoiceLookupByDebtorAsync(Debtor, False)
        If ServerReply.Success Then

            vmList.Clear()

            For Each DLInvoiceModel As LKDLInvoiceModel In ServerReply.ModelList

                Dim LKDLInvoiceViewModel As New LKDLInvoiceViewModel
                LKDLInvoiceViewModel.LKDLInvoiceModel = DLInvoiceModel

                Dim DLInvoiceViewModel As New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoiceViewModel)

            Next

            SetSelected(-1, True)

            RefreshCollectionList()

        End If
        Return ServerReply

    End Function

#End Region

#End Region

End Class
