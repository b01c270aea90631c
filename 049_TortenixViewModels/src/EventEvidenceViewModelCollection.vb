' Manages a list of event-evidence view models for a parent record card. It fetches models through
' EventEvidenceProxy, either one by ID or all for an event delegate, wraps each one in a view
' model, and raises change notifications for vmList and vmFilteredList. A caller can also fill the
' list from models it already holds. Saving collects only the added, modified or deleted models
' and sends them in one call. Lookups load only when the collection is not a dependency view
' model.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports System.Threading.Tasks

Public Class EventEvidenceViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of EventEvidenceViewModel)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' When no ParentViewModel is given, the record card becomes the parent. IsDependancyViewModel
    ''' defaults to True, which skips lookup loading in GetItem and GetItemsByEventDelegate.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel 'the parent container is sometimes not the parent viewmodel. here we want to use the RCVM as the parent
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of EventEvidenceModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each M As EventEvidenceModel In ServerReply.ModelList
                Dim VM As New EventEvidenceViewModel(Me, True) With {.ItemModelBase = M}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' This check sits outside the Success branch, so a failed reply keeps the earlier list and
        ' still resets its selection when that list has items.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub
    Public Sub LoadDependantList(ItemList As List(Of EventEvidenceModel))
        ' A new collection instance replaces the old one instead of clearing it, and the
        ' notifications below let bindings pick up the new instance. Models are assigned through
        ' ItemModel here, not through ItemModelBase as in the server loads.
        vmList = New ObservableCollection(Of EventEvidenceViewModel)
        For Each M As EventEvidenceModel In ItemList
            Dim VM As New EventEvidenceViewModel(Me, True) With {.ItemModel = M}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    Public Function Add(EventEvidenceModel As Tortenix.Models.EventEvidenceModel) As EventEvidenceViewModel
        Dim VM As New EventEvidenceViewModel(Me, True)
        ' The ID is taken from the model's EventEvidence value before the model is attached.
        VM.ID = EventEvidenceModel.EventEvidence
        VM.ItemModelBase = EventEvidenceModel
        Return VM
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' The stage is counted once per call, not once per item: three items with one modified
            ' still add only 1 to UpdateStages. Entries with no model are ignored.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Shared ReadOnly Property EventEvidenceViewModelCollection_DesignMode As EventEvidenceViewModelCollection
        Get
            ' Design-time sample: a fresh collection holding the single design-mode view model.
            Dim NewEventEvidenceViewModelCollection = New EventEvidenceViewModelCollection
            NewEventEvidenceViewModelCollection.vmList.Add(EventEvidenceViewModel.EventEvidenceViewModel_DesignMode)
            Return NewEventEvidenceViewModelCollection
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim DP As New EventEvidenceProxy
        Dim ServerReply = Await DP.GetEventEvidenceAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                ' The old entries are cleared only for a successful reply that carries a model.
                ' Otherwise the list is untouched, but the reply is returned either way.
                vmList.Clear()
                Dim VM As New EventEvidenceViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByEventDelegate(EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))
        Dim DP As New EventEvidenceProxy
        Dim ServerReply = Await DP.GetEventEvidenceByEventDelegateAsync(EventDelegate, False)
        ' Lookups still load when LoadList found the reply unsuccessful, so the caller must
        ' inspect the returned reply.
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim DP As New EventEvidenceProxy
        ' The filter checks ItemModelBase but sends ItemModel. Entries whose model is unchanged or
        ' missing are left out.
        Dim List As List(Of EventEvidenceModel) = (From EventEvidenceViewModel In vmList Where EventEvidenceViewModel.ItemModelBase IsNot Nothing AndAlso EventEvidenceViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select EventEvidenceViewModel.ItemModel).ToList
        ' With nothing to save, no server call is made and a new ServerReplyContext is returned.
        ' UpdateProgress rises by one per batch sent, not per item.
        If List.Count > 0 Then
            ServerReply = Await DP.UpdateEventEvidenceListAsync(List, False)
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This collection has nothing to load, so it reports success at once.
        Return Await Task.FromResult(True)
    End Function

End Class
