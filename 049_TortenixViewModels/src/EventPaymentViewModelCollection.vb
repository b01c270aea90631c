''' <summary>
''' List of EventPaymentViewModel items for one record card. It fills from server replies and sends
''' back only the items whose models are added, modified or deleted.
''' </summary>
Public Class EventPaymentViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of EventPaymentViewModel)

#Region "Contructors"
    Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="EventPaymentViewModelCollection"/> class.
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">The parent container for this object. This object should be non-null.</param>
    ''' <param name="ParentContainerViewModel">The parent container for this object. The container itself may be null.</param>
    ''' <param name="ParentViewModel">Pointer to a parent view model. If null then it will be reset to the parent card view model.</param>
    ''' <param name="IsDependancyViewModel"><paramref name="True"/> if this vm is dependant (e.g. addresses) on its parent view model. </param>
    Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                    ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                    Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
                    Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no parent view model given, the record card acts as the parent. ParentViewModel is
        ' therefore only Nothing when ParentRecordCardViewModel is also Nothing.
        If ParentViewModel Is Nothing Then ParentViewModel = ParentRecordCardViewModel
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Loading List from the Server code - can be over ridden for special searches"


    ''' <summary>
    ''' Replaces the current view model list with the provided list of view model items
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.EventPaymentModel))
        If ServerReply.Success Then

            'If the environment is based on ViewModels then the ViewModel List will always reflect the data in the Model List
            vmList.Clear()
            For Each item In ServerReply.ModelList
                ' newItem is never added to vmList here. Whether the list fills depends on what
                ' constructing with Me does.
                Dim newItem As EventPaymentViewModel = New EventPaymentViewModel(Me, True)
                'Set the model last - i.e. after the other properties
                newItem.ItemModelBase = item
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This runs even when the reply failed. In that case vmList was not cleared, so the old
        ' items stay and the selection is reset over them.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    Public Sub LoadDependantList(ByVal ItemList As List(Of Models.EventPaymentModel))
        ' A new collection instance replaces the old one rather than clearing it. Anything bound
        ' to the previous instance only moves across through the vmList notification below.
        vmList = New ObjectModel.ObservableCollection(Of EventPaymentViewModel)

        For Each Model In ItemList
            Dim vm As New EventPaymentViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region

    Public Function Add(ByVal EventPaymentModel As Models.EventPaymentModel) As EventPaymentViewModel
        ' The ID is taken from EventPaymentModel.EventPayment before the model is attached, so a
        ' Nothing argument throws here.
        Dim vm As EventPaymentViewModel = New EventPaymentViewModel(Me, True) With {.ID = EventPaymentModel.EventPayment}
        vm.ItemModelBase = EventPaymentModel
        Return vm
    End Function

    ''' <summary>
    ''' Raises a property change notification for the item in the collection with the matching ID value
    ''' </summary>
    ''' <param name="ID"></param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' ID must match an item in vmList. Otherwise FirstOrDefault returns Nothing and the next
        ' line throws NullReferenceException.
        Dim Old = From List In vmList Where List.ID = ID
        Old.FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        ' This adds one stage only when some item has pending changes. That is the same filter
        ' UpdateListAsync uses before adding its one progress step. Keep both filters alike so
        ' stages and progress stay matched. For example, two changed collections give 2 stages and
        ' 2 progress steps.
        If ParentRecordCardViewModel IsNot Nothing AndAlso vmList.Where(
                                                             Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                                        x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            ParentRecordCardViewModel.UpdateStages += 1
        End If

    End Sub

#Region "Design Mode Useful Data"

    ''' <summary>
    ''' A new instance is built on every Get with the parameterless constructor. The parent
    ''' properties stay unset, so no stage or progress updates reach a record card.
    ''' </summary>
    Public Shared ReadOnly Property EventPaymentViewModelCollection_DesignMode As EventPaymentViewModelCollection
        Get
            Dim Collection As New EventPaymentViewModelCollection
            Collection.vmList.Add(EventPaymentViewModel.EventPaymentViewModel_DesignMode)
            Return Collection
        End Get
    End Property

#End Region

#Region "Server Interface code"


    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentAsync(ID, False)
        If Reply.Success Then
            ' A successful reply with no model leaves the current list, selection and lookups
            ' unchanged.
            If Reply.Model IsNot Nothing Then
                'Any specific process goes here
                'By default the code replaces the ViewModel list with the new list from the server - standard behaviour

                vmList.Clear()
                Dim newItem As EventPaymentViewModel = New EventPaymentViewModel(Me, True)
                newItem.ItemModelBase = Reply.Model

                ' Dependency collections never load lookups themselves.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return Reply
    End Function

    Public Async Function GetItemsByCardSchedule(ByVal CardSchedule As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel))
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentByCardScheduleAsync(CardSchedule, False)
        'Any specific process goes here
        'By default the code replaces the ViewModel list with the new list from the server - standard behaviour
        LoadList(Reply)
        ' Lookups load whether or not the reply succeeded.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        Return Reply
    End Function

    Public Async Function GetItemsByCardTransaction(ByVal CardTransaction As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel))
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentByCardTransactionAsync(CardTransaction, False)
        'Any specific process goes here
        'By default the code replaces the ViewModel list with the new list from the server - standard behaviour
        LoadList(Reply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        Return Reply
    End Function

    Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel))
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentByInvoiceTransIDAsync(InvoiceTransID, False)
        'Any specific process goes here
        'By default the code replaces the ViewModel list with the new list from the server - standard behaviour
        LoadList(Reply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        Return Reply
    End Function

    Public Async Function GetItemsByEventDelegate(ByVal EventDelegate As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel))
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentByEventDelegateAsync(EventDelegate, False)
        'Any specific process goes here
        'By default the code replaces the ViewModel list with the new list from the server - standard behaviour
        LoadList(Reply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        Return Reply
    End Function

    Public Async Function GetItemsByPaymentTransactionRef(ByVal PaymentTransactionRef As String) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel))
        Dim Proxy As New DataProxy.EventPaymentProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventPaymentModel) = Await Proxy.GetEventPaymentByPaymentTransactionRefAsync(PaymentTransactionRef, False)
        'Any specific process goes here
        'By default the code replaces the ViewModel list with the new list from the server - standard behaviour
        LoadList(Reply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        Return Reply
    End Function

    ''' <summary>
    ''' Updates any associated changes to the data held in the server
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' When nothing is pending, no server call is made and this default reply is returned.
        Dim Reply As New Tortenix.Xperios.Core.ServerReplyContext
        Dim Proxy As New DataProxy.EventPaymentProxy

        ' Deleted items are included, so they must stay in vmList until this save has run.
        Dim EventPaymentModels As List(Of Models.EventPaymentModel) = (From lvm In vmList Where lvm.ItemModelBase IsNot Nothing AndAlso lvm.ItemModelBase.IsAddedOrModifiedOrDeleted Select lvm.ItemModel).ToList
        If EventPaymentModels.Count > 0 Then
            Reply = Await Proxy.UpdateEventPaymentListAsync(EventPaymentModels, False)

            'Add the number of steps this section performs
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return Reply
    End Function

#End Region

#Region "Lookups code"

    ''' <summary>
    ''' Iterates around the list of local variables that hold the lookup models and matches those to the
    ''' real models in the current ViewModels collection
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Loads all the lookup list models into the master collection
        'N.B. Do NOT confuse the lookup List Models with the full list of data models


        Return Await Threading.Tasks.Task.FromResult(True)

    End Function

#End Region

End Class
