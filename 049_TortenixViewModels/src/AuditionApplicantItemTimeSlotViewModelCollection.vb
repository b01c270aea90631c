' Wraps a list of audition applicant time-slot view models and keeps it in step with the server.
' The Get methods fetch models through a new proxy each call and rebuild vmList, then raise change
' notices for vmList and vmFilteredList and select with SetSelected(-1, True). UpdateListAsync
' pushes pending edits back in a fixed order: sync updates, sync deletes, the full model update,
' then a lookup refresh per item. Lookups load only when the collection is not a dependency of a
' parent.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels.TortenixCoreViewModelEnum
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class AuditionApplicantItemTimeSlotViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionApplicantItemTimeSlotViewModel)

#Region "Constructors"
    Public Sub New()
    End Sub


    ''' <summary>
    ''' When no ParentViewModel is given, the record card doubles as the parent, so ParentViewModel
    ''' is never left Nothing unless the record card itself is Nothing.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If IsNothing(ParentViewModel) Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' A failed reply leaves vmList untouched, yet selection below still runs whenever the old list
    ''' has items.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        If ServerReply.Success Then
            ' Clearing first means a successful reply with an empty ModelList leaves an empty
            ' list.
            vmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                Dim n As New AuditionApplicantItemTimeSlotViewModel(Me, True) With {.ItemModelBase = ItemModel}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Assigns a fresh collection rather than clearing, so the vmList notice below lets bindings
    ''' pick up the new instance; items get their model through ItemModel, not ItemModelBase as in
    ''' LoadList.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of AuditionApplicantItemTimeSlotModel))
        vmList = New ObservableCollection(Of AuditionApplicantItemTimeSlotViewModel)
        For Each Item In ItemList
            Dim vm As New AuditionApplicantItemTimeSlotViewModel(Me, True) With {.ItemModel = Item}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The view model's ID is copied from the model's AuditionApplicantItemTimeSlot key before the
    ''' model is attached.
    ''' </summary>
    Public Overloads Function Add(AuditionApplicantItemTimeSlotModel As AuditionApplicantItemTimeSlotModel) As AuditionApplicantItemTimeSlotViewModel
        Dim vm As New AuditionApplicantItemTimeSlotViewModel(Me, True)
        vm.ID = AuditionApplicantItemTimeSlotModel.AuditionApplicantItemTimeSlot
        vm.ItemModelBase = AuditionApplicantItemTimeSlotModel
        Return vm
    End Function

    Public Overloads Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must match an item in vmList; FirstOrDefault otherwise returns Nothing and the
        ' call on it throws NullReferenceException.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")
    End Sub
    ''' <summary>
    ''' Adds at most one to UpdateStages however many items are pending; three modified items still
    ''' give +1, and none gives 0.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If IsNothing(ParentRecordCardViewModel) = False Then
            If vmList.Where(Function(x) IsNothing(x.ItemModelBase) = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Each read builds a new collection holding a single design-time sample item.
    ''' </summary>
    Shared ReadOnly Property AuditionApplicantItemTimeSlotViewModelCollection_DesignMode As AuditionApplicantItemTimeSlotViewModelCollection
        Get
            Dim AuditionApplicantItemTimeSlotViewModelCollection As New AuditionApplicantItemTimeSlotViewModelCollection
            AuditionApplicantItemTimeSlotViewModelCollection.vmList.Add(AuditionApplicantItemTimeSlotViewModel.AuditionApplicantItemTimeSlotViewModel_DesignMode)
            Return AuditionApplicantItemTimeSlotViewModelCollection
        End Get
    End Property
#End Region

#Region "Collection Server Interactions"
    ''' <summary>
    ''' The reply is returned in every case; the list is replaced only when the call succeeds and
    ''' carries a model, so a success with no model keeps the old list.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New AuditionApplicantItemTimeSlotProxy

        Dim ServerReply = Await proxy.GetAuditionApplicantItemTimeSlotAsync(ID, False)

        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim AuditionApplicantItemTimeSlotViewModel = New AuditionApplicantItemTimeSlotViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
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

    ''' <summary>
    ''' Unlike GetItem, the lookup load here runs even when the reply fails.
    ''' </summary>
    Public Async Function GetItemsByAuditionItemTimeSlot(AuditionItemTimeSlot as Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        Dim proxy As New AuditionApplicantItemTimeSlotProxy

        Dim ServerReply = Await proxy.GetAuditionApplicantItemTimeSlotByAuditionItemTimeSlotAsync(AuditionItemTimeSlot, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
    Public Async Function GetItemsByAuditionApplicantItem(AuditionApplicantItem as Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        Dim proxy As New AuditionApplicantItemTimeSlotProxy

        Dim ServerReply = Await proxy.GetAuditionApplicantItemTimeSlotByAuditionApplicantItemAsync(AuditionApplicantItem, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' The reply of the first failing step is returned at once, leaving later steps unsent.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        'Sync the models back into the AuditionApplicantItemTimeSlot

        'Update AuditionApplicantItemTimeSlot models that need it
        Dim proxy As New AuditionApplicantItemTimeSlotProxy
        Dim updateModels = New List(Of syncAuditionApplicantItemTimeSlotModel)
        Dim deleteModels = New List(Of Guid)
        ' Only items with a model that is added, modified or deleted are considered.
        For Each List In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())
            ' An item whose lookup view model has ModifyProperties set goes to the update list
            ' even if it is also deleted, because ElseIf then skips the delete branch.
            If List.LKAuditionApplicantItemTimeSlotViewModel IsNot Nothing AndAlso List.LKAuditionApplicantItemTimeSlotViewModel.ModifyProperties Then
                Dim updateItem As New syncAuditionApplicantItemTimeSlotModel
                With updateItem
                    .AuditionApplicantItemTimeSlot = List.AuditionApplicantItemTimeSlot
                    .AuditionItemTimeSlot = List.AuditionItemTimeSlot
                    .AuditionApplicantItem = List.AuditionApplicantItem
                End With
                updateModels.Add(updateItem)
            ElseIf List.ItemModelBase.IsDeleted Then
                deleteModels.Add(List.AuditionApplicantItemTimeSlot)
            End If
        Next
        ' Updates are sent before deletes, and each is skipped when its list is empty.
        If updateModels.Count > 0 Then
            ServerReply = Await proxy.UpdateAuditionApplicantItemTimeSlotListToSyncAsync(True, updateModels, False)
            If ServerReply.Success = False Then Return ServerReply
        End If

        If deleteModels.Count > 0 Then
            ServerReply = Await proxy.DeleteAuditionApplicantItemTimeSlotListToSyncAsync(True, deleteModels, False)
            If ServerReply.Success = False Then Return ServerReply
        End If

        'Update the models
        Dim models As List(Of AuditionApplicantItemTimeSlotModel) = (vmList.Where(Function(AuditionApplicantItemTimeSlotViewModel) AuditionApplicantItemTimeSlotViewModel.ItemModelBase IsNot Nothing AndAlso AuditionApplicantItemTimeSlotViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionApplicantItemTimeSlotViewModel) AuditionApplicantItemTimeSlotViewModel.ItemModel)).ToList

        ' When nothing is pending, no call is made and the reply is returned as first created, or
        ' as set by a sync call.
        If models.Count > 0 Then
            ServerReply = Await proxy.UpdateAuditionApplicantItemTimeSlotListAsync(models, False)

            If ServerReply.Success Then
                ' Each added or modified item costs one awaited lookup call, made one after
                ' another; a failed lookup or a missing lookup view model is skipped without
                ' affecting the returned reply.
                For Each AuditionApplicantItemTimeSlotViewModel In vmList.Where(Function(x) IsNothing(x.ItemModelBase) = False AndAlso x.ItemModelBase.WasAddedOrModified)

                    Dim sr = Await (proxy.AuditionApplicantItemTimeSlotLookupItemAsync(AuditionApplicantItemTimeSlotViewModel.AuditionApplicantItemTimeSlot, False))

                    If sr.Success AndAlso IsNothing(AuditionApplicantItemTimeSlotViewModel.LKAuditionApplicantItemTimeSlotViewModel) = False Then AuditionApplicantItemTimeSlotViewModel.LKAuditionApplicantItemTimeSlotViewModel.LKAuditionApplicantItemTimeSlotModel = sr.Model

                Next
            End If

            ' Progress advances once whenever models were sent, whether the update succeeded or
            ' not.
            If IsNothing(ParentRecordCardViewModel) = False Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return ServerReply
    End Function
#End Region

#Region "Async Functions"
    ''' <summary>
    ''' Nothing needs loading, so this returns a completed True at once.
    ''' </summary>
    Overrides Async Function LoadLookups() As Task(Of Boolean)

        Return Await Task.FromResult(True)
    End Function
#End Region
End Class
