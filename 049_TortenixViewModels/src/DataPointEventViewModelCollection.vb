' Wraps data point event models from the server in DataPointEventViewModel items held in vmList,
' and sends local changes back through DataPointEventProxy. Loading goes through the GetItem,
' GetItemsByDataPoint and GetItemsByContactID calls, or through LoadDependantList when the parent
' already holds the models. Each load clears or replaces vmList, selects with SetSelected(-1,
' True) and raises change notices for vmList and vmFilteredList. UpdateListAsync posts sync
' records first, then deletions, then the full list of changed models, and stops at the first
' failed reply.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Linq
Imports System.Threading.Tasks
Imports Zendevio.Models

Public Class DataPointEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of DataPointEventViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when none is given. IsDependancyViewModel
    ''' defaults to True, and while it is True the Get methods skip LoadLookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' A failed reply leaves vmList as it is, but if that list already has items, SetSelected(-1,
    ''' True) still runs.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DataPointEventModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each Item In ServerReply.ModelList
                Dim vm As New DataPointEventViewModel(Me, True) With {.ItemModelBase = Item}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    Public Sub LoadDependantList(ItemList As List(Of DataPointEventModel))
        ' Assigns a new collection instead of clearing the old one, so the vmList notice below is
        ' what lets bindings move to the new instance.
        vmList = New ObservableCollection(Of DataPointEventViewModel)
        For Each Item In ItemList
            Dim vm As New DataPointEventViewModel(Me, True) With {.ItemModel = Item}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    Public Function Add(DataPointEventModel As DataPointEventModel) As DataPointEventViewModel
        ' ID is taken from the model's DataPointEvent key, so the item matches what
        ' RefreshModifiedItem looks up by ID.
        Dim DataPointEventViewModel As New DataPointEventViewModel(Me, True) With {.ID = DataPointEventModel.DataPointEvent, .ItemModelBase = DataPointEventModel}
        Add = DataPointEventViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Raising PropertyChanged with an empty name tells listeners that every property of the
        ' matching item may have changed.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")
    End Sub
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Counts the items with pending adds, edits or deletes. UpdateStages goes up by one
            ' whatever that count is, so three changed items still add just 1.
            Dim c = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count
            If c <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    Public Shared ReadOnly Property DataPointEventViewModelCollection_DesignMode As DataPointEventViewModelCollection
        Get
            ' Each read builds a new collection holding one design-time sample item.
            Dim collection As New DataPointEventViewModelCollection
            collection.vmList.Add(DataPointEventViewModel.DataPointEventViewModel_DesignMode)
            Return collection
        End Get
    End Property

    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim DataPointEventProxy As New DataPointEventProxy
        Dim ServerReply As ServerModelReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                ' Clears the list only once a model has actually come back. A failed or empty
                ' reply leaves the current items in place.
                vmList.Clear()
                Dim vm As New DataPointEventViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByDataPoint(DataPoint As System.Guid) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim DataPointEventProxy As New DataPointEventProxy
        Dim ServerReply As ServerModelListReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventByDataPointAsync(DataPoint, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByContactID(ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim DataPointEventProxy As New DataPointEventProxy
        Dim ServerReply As ServerModelListReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventByContactIDAsync(ContactID, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This collection has no lookups to load, so it reports success at once.
        Return Await Task.FromResult(True)
    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' Starts as a blank context, so a call with nothing to send returns this default.
        Dim Success As ServerReplyContext = New ServerReplyContext
        Dim DataPointEventProxy As New DataPointEventProxy
        'Post events that have been modified
        Dim DataPointEventModelSyncList As New List(Of syncDataPointEventModel)
        Dim DataPointEventModelDeleteList As New List(Of System.Guid)
        For Each vmDataPointEvent In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())
            ' The ElseIf means an item whose lookup view model has ModifyProperties set goes only
            ' to the sync list, even if it is also marked deleted.
            If vmDataPointEvent.LKDataPointEventViewModel IsNot Nothing AndAlso vmDataPointEvent.LKDataPointEventViewModel.ModifyProperties Then
                Dim syncModel As New syncDataPointEventModel
                With syncModel
                    .DataPointEvent = vmDataPointEvent.DataPointEvent
                    .DataPoint = vmDataPointEvent.DataPoint
                    .DateTime = vmDataPointEvent.DateTime
                    .ContactID = vmDataPointEvent.ContactID
                    .DataValue = vmDataPointEvent.DataValue
                    .DataXML = vmDataPointEvent.DataXML
                End With
                DataPointEventModelSyncList.Add(syncModel)
            ElseIf vmDataPointEvent.ItemModelBase.IsDeleted Then
                DataPointEventModelDeleteList.Add(vmDataPointEvent.DataPointEvent)
            End If
        Next
        If DataPointEventModelSyncList.Count > 0 Then
            Success = Await DataPointEventProxy.UpdateDataPointEventListToSyncAsync(True, DataPointEventModelSyncList, False)
            ' Returns at once, so a failed sync also skips the deletions and the full model
            ' update.
            If Success.Success = False Then Return Success
        End If
        If DataPointEventModelDeleteList.Count > 0 Then
            Success = Await DataPointEventProxy.DeleteDataPointEventListToSyncAsync(True, DataPointEventModelDeleteList, False)
            If Success.Success = False Then Return Success
        End If

        ' Collects every added, modified or deleted item again, including the ones already posted
        ' above, and sends their full models in one list.
        Dim DataPointEventModelList As List(Of DataPointEventModel) = (From DataPointEvent In vmList
                                 Where DataPointEvent.ItemModelBase IsNot Nothing AndAlso DataPointEvent.ItemModelBase.IsAddedOrModifiedOrDeleted()
                                 Select DataPointEvent.ItemModel).ToList
        If DataPointEventModelList.Count > 0 Then
            Success = Await DataPointEventProxy.UpdateDataPointEventListAsync(DataPointEventModelList, False)
            If Success.Success Then
                ' After a successful update, fetches the lookup model again for each added or
                ' modified item, one awaited call at a time, and only stores it when the item has
                ' a lookup view model.
                For Each vmDataPointEvent In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim DataPointEventLK = Await DataPointEventProxy.DataPointEventLookupItemAsync(vmDataPointEvent.DataPointEvent, False)
                    If DataPointEventLK.Success Then
                        If vmDataPointEvent.LKDataPointEventViewModel IsNot Nothing Then vmDataPointEvent.LKDataPointEventViewModel.LKDataPointEventModel = DataPointEventLK.Model
                    End If
                Next
            End If
            ' UpdateProgress goes up once whenever a model list was sent, whether or not that
            ' update succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If
        Return Success
    End Function


End Class
