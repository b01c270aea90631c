Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' OnlinePayment List View Model
''' </summary>
Public Class OnlinePaymentViewModelCollection
    Inherits ListBaseViewModelCollection(Of OnlinePaymentViewModel)


#Region "Constructors"
    ''' <summary>
    ''' New OnlinePayment List View Model
    ''' </summary>
    Public Sub New()
        ' This design-mode constructor leaves both parents as Nothing, so the update counters are
        ' skipped.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' New OnlinePayment List View Model
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">ParentRecordCard ViewModel Requesting the OnlinePaymentViewModelCollection</param>
    ''' <param name="IsDependancyViewModel">True when OnlinePayment list is a child of another object</param>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            ' When no separate parent is given, the record card acts as the parent view model.
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region


#Region "List loading"

    ''' <summary>
    ''' Loads the OnlinePayments from the Server into the vmList
    ''' </summary>
    ''' <param name="ServerReply">ServerList Object holding the OnlinePayment List</param>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of OnlinePaymentModel))
        If ServerReply.Success Then
            'Empty the vmList and remove any existing event listeners
            vmList.Clear()
            For Each OnlinePayment In ServerReply.ModelList
                ' The view model is not stored here. The collection is passed in as Me and the
                ' item model is assigned in the initializer.
                Dim NewOnlinePayment = New OnlinePaymentViewModel(Me, True) With {.ItemModelBase = OnlinePayment}
            Next

            'Raise property changed events for the List.
            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If
        ' This runs even when the reply failed. In that case the list from the previous load is
        ' kept and its selection is set again.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Loads the OnlinePayments from a dependant model list into the vmList
    ''' </summary>
    ''' <param name="ItemList">List(OnlinePaymentModels)</param>
    Public Sub LoadDependantList(ItemList As List(Of OnlinePaymentModel))
        'Initialise the vmList
        vmList = New ObjectModel.ObservableCollection(Of OnlinePaymentViewModel)
        'Create viewModels for each OnlinePayment in the model list, assign the model object to the viewmodel and load the viewmodel into the vmList Collection.
        For Each item In ItemList
            ' LoadDependantList replaces vmList with a new collection rather than clearing it.
            ' Anything bound to the old collection keeps the old instance until the property
            ' change below is raised.
            Dim Add = New OnlinePaymentViewModel(Me, True) With {.ItemModel = item}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))
    End Sub

    ''' <summary>
    ''' Adds a new OnlinePayment to the vmList from a OnlinePayment Model
    ''' </summary>
    ''' <param name="OnlinePaymentModel">OnlinePayment Model</param>
    Public Function Add(OnlinePaymentModel As OnlinePaymentModel) As OnlinePaymentViewModel
        ' The item's ID is taken from the model's OnlinePayment value. RefreshModifiedItem looks
        ' items up by this ID.
        Add = New OnlinePaymentViewModel(Me, True) With {.ID = OnlinePaymentModel.OnlinePayment, .ItemModelBase = OnlinePaymentModel}
        Return Add
    End Function

#End Region

#Region "Actions"


    ''' <summary>
    ''' Refresh the OnlinePayment Item properties
    ''' </summary>
    ''' <param name="ID">OnlinePayment ID</param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Confirm that the vmList contains the item
        Dim vmItem = (From List In vmList Where List.ID = ID).FirstOrDefault()
        ' An ID that is not in vmList is ignored without error.
        If vmItem IsNot Nothing Then
            vmItem.RaisePropertyChanged("")
        End If
    End Sub

#End Region

#Region "Updates"
    ''' <summary>
    ''' Increment the IRecordCardBaseViewModel.Update Stage Counter
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' Without a parent record card there is no counter to update, so nothing is counted.
        If (ParentRecordCardViewModel IsNot Nothing) Then
            ' At most one stage is added per call however many items are pending, so three
            ' modified payments still add 1. Items with no model are never counted.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If

        End If
    End Sub


#End Region


#Region "Design Mode Test Data"

    ''' <summary>
    ''' Design Mode Constructor
    ''' </summary>
    Public Shared ReadOnly Property OnlinePaymentViewModelCollection_DesignMode As OnlinePaymentViewModelCollection
        Get
            Dim vm = New OnlinePaymentViewModelCollection
            vm.vmList.Add(OnlinePaymentViewModel.OnlinePaymentViewModel_DesignMode)
            Return vm
        End Get
    End Property
#End Region

#Region "DataProxy Calls"
    ''' <summary>
    '''  Async call to the dataProxy to get the data model then update the viewModel
    ''' </summary>
    ''' <returns>ServerReply</returns>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        Dim ServerReply = Await DataProxy.GetOnlinePaymentAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                'This is most likely a single item Quick Edit Page

                vmList.Clear()
                Dim OnlinePaymentVM = New OnlinePaymentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' A stand-alone list loads its own lookups. A dependancy list leaves lookups to
                ' its parent.
                If IsDependancyViewModel = False Then
                    'If the viewmodel is a dependancy viewmodel then the LoadLookups is called by the parent viewmodel
                    LookupsLoaded = Await LoadLookups()
                End If
                ' When the reply fails or holds no model, the existing list and selection are left
                ' unchanged.
                SetSelected(-1, True)
                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))
            End If
        End If
        ' The reply is returned even when it failed, so callers must check Success themselves.
        Return ServerReply
    End Function

    ''' <summary>
    '''  Async call to the dataProxy to get the data model list then update the viewModel list
    ''' </summary>
    ''' <returns>ServerList</returns>
    Public Async Function GetItemsByOnlinePayment(OnlinePayment As Guid) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        Dim ServerReply = Await DataProxy.GetOnlinePaymentByOnlinePaymentAsync(OnlinePayment, False)
        ' LoadList must run before the lookups load. A failed reply still goes through LoadList
        ' and is returned to the caller.
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            'If the viewmodel is a dependancy viewmodel then the LoadLookups is called by the parent viewmodel
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    '''  Async call to the dataProxy to get the data model list then update the viewModel list
    ''' </summary>
    ''' <returns>ServerList</returns>
    Public Async Function GetItemsByCardScheduleLine(CardScheduleLine As Guid) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        Dim ServerReply = Await DataProxy.GetOnlinePaymentByCardScheduleLineAsync(CardScheduleLine, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            'If the viewmodel is a dependancy viewmodel then the LoadLookups is called by the parent viewmodel
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    '''  Async call to the dataProxy to get the data model list then update the viewModel list
    ''' </summary>
    ''' <returns>ServerList</returns>
    Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        Dim ServerReply = Await DataProxy.GetOnlinePaymentByInvoiceTransIDAsync(InvoiceTransID, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            'If the viewmodel is a dependancy viewmodel then the LoadLookups is called by the parent viewmodel
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    '''  Async call to the dataProxy to get the data model list then update the viewModel list
    ''' </summary>
    ''' <returns>ServerList</returns>
    Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        Dim ServerReply = Await DataProxy.GetOnlinePaymentByDebtorAsync(Debtor, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            'If the viewmodel is a dependancy viewmodel then the LoadLookups is called by the parent viewmodel
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    '''  Async call to the dataProxy to update the data model list from the viewModel list
    ''' </summary>
    ''' <returns>ServerReply</returns>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' Create Server Reply
        Dim SvrReply = New ServerReplyContext
        'Create the the data Proxy
        Dim DataProxy As New DataProxy.OnlinePaymentProxy
        'Create a new data model list 
        Dim DepositModelList = (From Payment In vmList Where Payment.ItemModelBase IsNot Nothing AndAlso Payment.ItemModelBase.IsAddedOrModifiedOrDeleted() Select Payment.ItemModel).ToList
        'Check to see if there are any items in the viewmodel list
        If DepositModelList.Count > 0 Then
            'Call the Server Save from the dataproxy
            SvrReply = Await DataProxy.UpdateOnlinePaymentListAsync(DepositModelList, False)
            If ParentRecordCardViewModel IsNot Nothing Then
                ' This counts a save that was sent, whatever the reply. It uses the same filter as
                ' IncrementUpdateStages, so progress only rises when a stage would have been
                ' counted for the same list.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        ' With no pending changes the server is not called and a new ServerReplyContext is
        ' returned as created.
        Return SvrReply

    End Function

    ''' <summary>
    ''' There are no lookups for online payments, so this always reports them as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        Return Await Task.FromResult(True)

    End Function
#End Region


End Class
