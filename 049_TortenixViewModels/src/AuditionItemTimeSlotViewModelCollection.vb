' Holds the audition item time slot view models for a parent record card and moves them between
' the server proxy and the UI. Items come from a server reply, fetched by slot ID or by audition
' item, or from a model list handed in by a parent. After loading, the first item is selected and
' change notifications for vmList and vmFilteredList are raised. Both server loads call
' LoadLookups only when the collection is not a dependency view model. UpdateListAsync pushes
' pending changes back in ordered phases and reports progress to the shared
' ParentRecordCardViewModel.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class AuditionItemTimeSlotViewModelCollection
	Inherits ListBaseViewModelCollection(Of AuditionItemTimeSlotViewModel)

	Sub New()
	End Sub

	''' <summary>
	''' When no ParentViewModel is passed, the record card also serves as the parent.
	''' IsDependancyViewModel defaults to True, which makes the server loads skip LoadLookups.
	''' </summary>
	Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' Rebuilds vmList from a server list reply. On a failed reply the current items are kept and
    ''' no notifications are raised. The selection step below still runs against whatever is already
    ''' in the list.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionItemTimeSlotModel))
        If ServerReply.Success Then
            Me.vmList.Clear()
            For Each AuditionItemTimeSlotModel As AuditionItemTimeSlotModel In ServerReply.ModelList
                Dim NewListItem As New AuditionItemTimeSlotViewModel(Me, True) With {
                    .ItemModelBase = AuditionItemTimeSlotModel
                }
            Next
            MyBase.RaisePropertyChanged("vmList")
            MyBase.RaisePropertyChanged("vmFilteredList")
        End If
        If Me.vmList.Count > 0 Then
            'Select the first item in the list by default unless a redirect has already been called 
            Me.SetSelected(-1, True)
        End If
    End Sub

    Public Sub LoadDependantList(ItemList As List(Of AuditionItemTimeSlotModel))
        ' A new collection instance replaces the old one rather than clearing it, so the vmList
        ' notification below is what lets bindings pick up the new instance. Here selection
        ' happens before the notifications, the reverse of the order in LoadList.
        Me.vmList = New ObservableCollection(Of AuditionItemTimeSlotViewModel)
        For Each Item As AuditionItemTimeSlotModel In ItemList
            Dim NewListItem As New AuditionItemTimeSlotViewModel(Me, True) With {
                .ItemModel = Item
            }
        Next
        'Select the first item in the list by default unless a redirect has already been called 
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
        MyBase.RaisePropertyChanged("vmList")
        MyBase.RaisePropertyChanged("vmFilteredList")
    End Sub

    Public Function Add(AuditionItemTimeSlotModel As AuditionItemTimeSlotModel) As AuditionItemTimeSlotViewModel
        Dim NewListItem As New AuditionItemTimeSlotViewModel(Me, True)
        ' The ID is copied from the model's AuditionItemTimeSlot key before the model is attached,
        ' so RefreshModifiedItem can later match this item by ID.
        NewListItem.ID = AuditionItemTimeSlotModel.AuditionItemTimeSlot
        NewListItem.ItemModelBase = AuditionItemTimeSlotModel 'Put into add mode
        Return NewListItem
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the first item whose ID matches and raises a change notification on it so its
        ' bound values are re-read.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
	End Sub

	Public Sub IncrementUpdateStages()
		' Bumps the parent's UpdateStages counter by exactly one when at least one item has
		' pending changes, however many there are: three modified items still add 1, and none adds
		' 0. Items with no ItemModelBase are ignored, and nothing happens without a parent record
		' card.
		If Me.ParentRecordCardViewModel IsNot Nothing AndAlso Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.ParentRecordCardViewModel.UpdateStages += 1
	End Sub

	Shared ReadOnly Property AuditionItemTimeSlotViewModelCollection_DesignMode As AuditionItemTimeSlotViewModelCollection
		Get
            ' Design-time instance holding one sample item, so designers have something to render.
            Dim ListVM As New AuditionItemTimeSlotViewModelCollection
            ListVM.vmList.Add(AuditionItemTimeSlotViewModel.AuditionItemTimeSlotViewModel_DesignMode)
            Return ListVM
        End Get
    End Property

    ''' <summary>
    ''' Replaces the list with the single slot fetched by ID. The reply is returned whatever its
    ''' outcome. If the call fails, or succeeds with no Model, the list is left as it was.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New AuditionItemTimeSlotProxy
        Dim ServerReply = Await Proxy.GetAuditionItemTimeSlotAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                'Clear the list
                Me.vmList.Clear()
                'Create a new item in the VM list
                Dim AuditionItemTimeSlotViewModel As New AuditionItemTimeSlotViewModel(Me, True) With {
                    .ItemModelBase = ServerReply.Model
                }
                If Me.IsDependancyViewModel = False Then
                    Me.LookupsLoaded = Await Me.LoadLookups
                End If
                Me.SetSelected(-1, True)
                MyBase.RaisePropertyChanged("vmList")
                MyBase.RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByAuditionItem(AuditionItem As Guid) As Task(Of ServerModelListReplyContext(Of AuditionItemTimeSlotModel))
        Dim Proxy As New AuditionItemTimeSlotProxy
        Dim ServerReply = Await Proxy.GetAuditionItemTimeSlotByAuditionItemAsync(AuditionItem, False)
        Me.LoadList(ServerReply)
        ' Lookups are loaded only after the list has been filled, and only for a standalone
        ' collection; dependency collections skip this step.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Saves pending changes in three ordered phases: a sync update, then a sync delete, then a
    ''' full model update followed by lookup refreshes.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New AuditionItemTimeSlotProxy

        'Update all the AuditionItemTimeSlotModels in the vmList and save to the server
        Dim AuditionItemTimeSlotSyncModelList As New List(Of syncAuditionItemTimeSlotModel)
        Dim AuditionItemTimeSlotIDsToDeleteList As New List(Of Guid)

        For Each AuditionItemTimeSlotViewModel As AuditionItemTimeSlotViewModel In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            'If the lookup view model has its property "ModifyProperties" set then it needs to be synced
            If AuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotViewModel IsNot Nothing AndAlso AuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotViewModel.ModifyProperties Then
                Dim AuditionItemTimeSlotSyncModel As New syncAuditionItemTimeSlotModel
                With AuditionItemTimeSlotSyncModel
                    .AuditionItemTimeSlot = AuditionItemTimeSlotViewModel.AuditionItemTimeSlot
                    .AuditionItem = AuditionItemTimeSlotViewModel.AuditionItem
                    .SlotTime = AuditionItemTimeSlotViewModel.SlotTime
                    .AvailableSpaces = AuditionItemTimeSlotViewModel.AvailableSpaces
                    .AllocatedSpaces = AuditionItemTimeSlotViewModel.AllocatedSpaces
                    .Duration = AuditionItemTimeSlotViewModel.Duration
                End With
                AuditionItemTimeSlotSyncModelList.Add(AuditionItemTimeSlotSyncModel)
            ElseIf AuditionItemTimeSlotViewModel.ItemModelBase.IsDeleted Then
                'Those that need to be deleted
                AuditionItemTimeSlotIDsToDeleteList.Add(AuditionItemTimeSlotViewModel.AuditionItemTimeSlot)
            End If
        Next
        'Update and Save rest
        If AuditionItemTimeSlotSyncModelList.Count > 0 Then
            'Save the AuditionItemTimeSlotModels to the server
            ServerReply = Await Proxy.UpdateAuditionItemTimeSlotListToSyncAsync(True, AuditionItemTimeSlotSyncModelList, False)
            ' A failed sync save ends the whole update and returns that reply, so no deletes or
            ' model updates are sent.
            If ServerReply.Success = False Then Return ServerReply
        End If
        'Delete Sync rest of items
        If AuditionItemTimeSlotIDsToDeleteList.Count > 0 Then
            'Delete the AuditionItemTimeSlotModels on the server
            ServerReply = Await Proxy.DeleteAuditionItemTimeSlotListToSyncAsync(True, AuditionItemTimeSlotIDsToDeleteList, False)
            If ServerReply.Success = False Then Return ServerReply
        End If


        'Then Update the rest thru the ModelUpdater
        Dim AuditionItemTimeSlotModelList As List(Of AuditionItemTimeSlotModel) = (From x In Me.vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList
        If AuditionItemTimeSlotModelList.Count > 0 Then
            'Save the AuditionItemTimeSlotModels to the server
            ServerReply = Await Proxy.UpdateAuditionItemTimeSlotListAsync(AuditionItemTimeSlotModelList, False)
            If ServerReply.Success Then
                'Refresh the lookup of each added or modified item
                For Each AuditionItemTimeSlotViewModel As AuditionItemTimeSlotViewModel In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim AuditionItemTimeSlotLKReply = Await Proxy.AuditionItemTimeSlotLookupItemAsync(AuditionItemTimeSlotViewModel.AuditionItemTimeSlot, False)
                    If AuditionItemTimeSlotLKReply.Success AndAlso AuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotViewModel IsNot Nothing Then
                        AuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotViewModel.LKAuditionItemTimeSlotModel = AuditionItemTimeSlotLKReply.Model
                    End If
                Next
            End If

            ' UpdateProgress moves on by one whenever this model update was attempted, whether it
            ' succeeded or not.
            If Me.ParentRecordCardViewModel IsNot Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
        End If

		' The returned reply is the one from the last server call made; if nothing was pending, it
		' is the fresh ServerReplyContext created at the start.
		Return ServerReply
    End Function

	''' <summary>
	''' This collection needs no lookups, so it reports them as loaded at once; the server loads
	''' store this result in LookupsLoaded.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		Return Await Task.FromResult(True)
	End Function
End Class
