' Loads, holds and saves the workflow item view models of one vision workflow, fed by
' VisionWorkflowItemProxy queries keyed by item, workflow, form or observation. Each query reply
' becomes view models through LoadList or GetItem, and UpdateListAsync sends changed items back in
' sync, delete and full-update passes. Standalone instances (IsDependancyViewModel False) fetch
' their own form and observation lookups through LoadLookups, while dependent instances read them
' from ParentViewModel by property name. After a save, the counters on ParentRecordCardViewModel
' are bumped so the record card can react.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Public Class VisionWorkflowItemViewModelCollection
	Inherits ListBaseViewModelCollection(Of VisionWorkflowItemViewModel)

#Region "Constructors"
	Public Sub New()
	End Sub

	''' <summary>
	''' ParentViewModel falls back to the record card when none is given. The default for
	''' IsDependancyViewModel is True, so lookups come from the parent unless the caller opts out.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If (ParentViewModel Is Nothing) Then
			Me.ParentViewModel = Me.ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		MyBase.IsDependancyViewModel = IsDependancyViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel

	End Sub
#End Region

#Region "List"
	''' <summary>
	''' A failed reply leaves vmList untouched, but an existing non-empty list is still reselected
	''' through SetSelected(-1, True).
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel))

		Dim uvmNew As VisionWorkflowItemViewModel
		If (ServerReply.Success) Then
			' Clearing happens only after success, so a failed fetch does not wipe the items
			' already shown.
			MyBase.vmList.Clear()
			For Each uvmMdl In ServerReply.ModelList
				uvmNew = New VisionWorkflowItemViewModel(Me, True)
				uvmNew.ItemModelBase = uvmMdl
			Next
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		If (MyBase.vmList.Count > 0) Then SetSelected(-1, True)

	End Sub

	''' <summary>
	''' Unlike LoadList, this replaces vmList with a new collection rather than clearing it. It
	''' assigns ItemModel instead of ItemModelBase, and it selects before raising the change
	''' notifications.
	''' </summary>
	Public Sub LoadDependantList(ItemList As List(Of VisionWorkflowItemModel))

		Dim uvmNew As VisionWorkflowItemViewModel

		MyBase.vmList = New ObservableCollection(Of VisionWorkflowItemViewModel)
		For Each uvmMdl As VisionWorkflowItemModel In ItemList
			uvmNew = New VisionWorkflowItemViewModel(Me, True) With {.ItemModel = uvmMdl}
		Next
		If (MyBase.vmList.Count > 0) Then SetSelected(-1, True)
		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")

	End Sub

	''' <summary>
	''' ID is copied from the model's VisionWorkflowItem key before the model is attached. The new
	''' view model is returned to the caller.
	''' </summary>
	Public Function Add(VisionWorkflowItemModel As VisionWorkflowItemModel) As VisionWorkflowItemViewModel

		Dim uvmAdded As New VisionWorkflowItemViewModel(Me, True)
		uvmAdded.ID = VisionWorkflowItemModel.VisionWorkflowItem
		uvmAdded.ItemModelBase = VisionWorkflowItemModel
		Add = uvmAdded

	End Function

	''' <summary>
	''' Finds the first view model with a matching ID and has it raise a property change for itself.
	''' </summary>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		Dim x = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
		x.RaisePropertyChanged("")
	End Sub

	''' <summary>
	''' Adds exactly one to UpdateStages when at least one item is added, modified or deleted,
	''' whatever the number of such items. Items without a model are ignored.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If (ParentRecordCardViewModel IsNot Nothing) Then
			If (vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0) Then ParentRecordCardViewModel.UpdateStages += 1
		End If
	End Sub
#End Region

#Region "LKs"
	''' <summary>
	''' Backing store used only in standalone mode; in dependent mode the getter ignores it.
	''' </summary>
	Dim m_TortenixFormLK As List(Of LKTortenixFormViewModel)
	Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If (IsDependancyViewModel) Then
				Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
			Else
				Return m_TortenixFormLK
			End If
		End Get
		Set(value As List(Of LKTortenixFormViewModel))
			m_TortenixFormLK = value
		End Set
	End Property
	''' <summary>
	''' In standalone mode this filters out archived forms and needs TortenixFormLK to have been
	''' set, normally by LoadLookups. A new list is built on every read.
	''' </summary>
	Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If (IsDependancyViewModel) Then
				Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
			Else
				Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList
			End If
		End Get
	End Property

	''' <summary>
	''' Same pattern as the form lookup: local field for standalone use, parent lookup by name
	''' otherwise.
	''' </summary>
	Dim m_VisionObservationLK As List(Of LKVisionObservationViewModel)
	Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
		Get
			If (IsDependancyViewModel) Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionObservationViewModel))("VisionObservationLK")
			Else
				Return m_VisionObservationLK
			End If
		End Get
		Set(value As List(Of LKVisionObservationViewModel))
			m_VisionObservationLK = value
		End Set
	End Property
	''' <summary>
	''' Non-archived observations only, rebuilt on each read from VisionObservationLK.
	''' </summary>
	Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
		Get
			If (IsDependancyViewModel) Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionObservationViewModel))("AvailableVisionObservationLK")
			Else
				Return VisionObservationLK.Where(Function(x) x.Archive = False).ToList
			End If
		End Get
	End Property
#End Region

#Region "Design Mode"
	''' <summary>
	''' Each read builds a fresh collection holding one design-mode item, so no state is shared
	''' between reads.
	''' </summary>
	Public Shared ReadOnly Property VisionWorkflowItemViewModelCollection_DesignMode As VisionWorkflowItemViewModelCollection
		Get
			VisionWorkflowItemViewModelCollection_DesignMode = New VisionWorkflowItemViewModelCollection
			VisionWorkflowItemViewModelCollection_DesignMode.vmList.Add(VisionWorkflowItemViewModel.VisionWorkflowItemViewModel_DesignMode)
		End Get
	End Property
#End Region

#Region "DataProxy"
	''' <summary>
	''' Returns a VisionWorkflowItemModel as a ServerModelReplyContext(Of VisionWorkflowItemModel)
	''' </summary>
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
		' A single item is fetched and, on success with a model, becomes the only entry after
		' vmList is cleared.
		Dim vwipVisionWorkflowItemProxy As New VisionWorkflowItemProxy
		Dim VisionWorkflowItemReply = Await vwipVisionWorkflowItemProxy.GetVisionWorkflowItemAsync(ID, False)
		If (VisionWorkflowItemReply.Success) Then
			If (VisionWorkflowItemReply.Model IsNot Nothing) Then
				vmList.Clear()
				With New VisionWorkflowItemViewModel(Me, True) With {.ItemModelBase = VisionWorkflowItemReply.Model}
					' LoadLookups always returns True, so this only records that lookups were
					' attempted.
					If (Not IsDependancyViewModel) Then LookupsLoaded = Await LoadLookups()
				End With
				SetSelected(-1, True)
				RaisePropertyChanged("vmList")
				RaisePropertyChanged("vmFilteredList")
			End If
		End If
		' The raw reply is returned even on failure, so callers must check Success themselves.
		Return VisionWorkflowItemReply

	End Function
	''' <summary>
	''' Returns a ServerModelListReplyContext (Of VisionWorkflowItemModel) 
	''' </summary>
	Public Async Function GetItemsByVisionWorkflow(VisionWorkflow As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))

		Dim rvwReplyContext As ServerModelListReplyContext(Of VisionWorkflowItemModel)
		Dim rptPageReportProxy As New VisionWorkflowItemProxy
		' The reply is returned as is; LoadList has already ignored it if it failed.
		rvwReplyContext = Await rptPageReportProxy.GetVisionWorkflowItemByVisionWorkflowAsync(VisionWorkflow, False)
		LoadList(rvwReplyContext)
		If (Not IsDependancyViewModel) Then LookupsLoaded = Await LoadLookups()
		Return rvwReplyContext

	End Function
	''' <summary>
	''' Returns a ServerModelListReplyContext(Of VisionWorkflowItemModel)
	''' </summary>
	Public Async Function GetItemsByTortenixForm(TortenixForm As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))

		Dim rvwReplyContext As ServerModelListReplyContext(Of VisionWorkflowItemModel)
		Dim rptPageReportProxy As New VisionWorkflowItemProxy
		' Same flow as GetItemsByVisionWorkflow, keyed by form instead.
		rvwReplyContext = Await rptPageReportProxy.GetVisionWorkflowItemByTortenixFormAsync(TortenixForm, False)
		LoadList(rvwReplyContext)
		If (Not IsDependancyViewModel) Then LookupsLoaded = Await LoadLookups()
		Return rvwReplyContext

	End Function
	''' <summary>
	''' Returns a ServerModelListReplyContext(Of VisionWorkflowItemModel)
	''' </summary>
	Public Async Function GetItemsByVisionObservation(VisionObservation As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))

		Dim rvwReplyContext As ServerModelListReplyContext(Of VisionWorkflowItemModel)
		Dim rptPageReportProxy As New VisionWorkflowItemProxy
		' Same flow again, keyed by observation.
		rvwReplyContext = Await rptPageReportProxy.GetVisionWorkflowItemByVisionObservationAsync(VisionObservation, False)
		LoadList(rvwReplyContext)
		If (Not IsDependancyViewModel) Then LookupsLoaded = Await LoadLookups()
		Return rvwReplyContext

	End Function
#End Region

#Region "Server Updates"
	''' <summary>
	''' Take all items in the current list where the item model is added, modified or deleted and
	''' create a list of syncVisionWorkflowItemModel items, flagged as confirmed as synchronised.
	''' </summary>
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

		' With no changed items, this default reply is what gets returned.
		Dim rsvUpdateReply As New ServerReplyContext
		Dim vwipVisionWorkflowItemProxy = New VisionWorkflowItemProxy
		Dim vwiSyncServerItemModels = New List(Of syncVisionWorkflowItemModel)
		Dim SyncItemsToDelete = New List(Of Guid)
		' Example: A is modified with ModifyProperties True, B is deleted with it False, and C is
		' modified with it False. A goes to the sync list, B to the delete list, and C to neither.
		' All three still go to the full update below.
		For Each vwvvwiVisionWorkflowItemViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
			If (vwvvwiVisionWorkflowItemViewModel.LKVisionWorkflowItemViewModel IsNot Nothing AndAlso vwvvwiVisionWorkflowItemViewModel.LKVisionWorkflowItemViewModel.ModifyProperties) Then
				Dim vwiSyncServerItemModel = New syncVisionWorkflowItemModel
				With vwiSyncServerItemModel
					.VisionWorkflowItem = vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItem
					.VisionWorkflow = vwvvwiVisionWorkflowItemViewModel.VisionWorkflow
					.VisionWorkflowItemDsc = vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItemDsc
					.VisionWorkflowItemNo = vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItemNo
					.VisionWorkflowItemPredecessor = vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItemPredecessor
					' VisionWorkflowItemType is unwrapped with .Value, so it must hold a value for
					' any item taking this branch.
					.VisionWorkflowItemType = vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItemType.Value
					.TortenixForm = vwvvwiVisionWorkflowItemViewModel.TortenixForm
					.VisionObservation = vwvvwiVisionWorkflowItemViewModel.VisionObservation
					.TaskDescription = vwvvwiVisionWorkflowItemViewModel.TaskDescription
					.StartDateOffset = vwvvwiVisionWorkflowItemViewModel.StartDateOffset
					.ResponsibilityOf = vwvvwiVisionWorkflowItemViewModel.ResponsibilityOf
					.Mandatory = vwvvwiVisionWorkflowItemViewModel.Mandatory
					.Duration = vwvvwiVisionWorkflowItemViewModel.Duration
					.Submitted = vwvvwiVisionWorkflowItemViewModel.Submitted
					.Progress = vwvvwiVisionWorkflowItemViewModel.Progress
				End With
				vwiSyncServerItemModels.Add(vwiSyncServerItemModel)
			Else
				' Only deleted items reach the sync delete list. Added or modified items outside
				' the ModifyProperties branch are left to the full update alone.
				If (vwvvwiVisionWorkflowItemViewModel.ItemModelBase.IsDeleted) Then SyncItemsToDelete.Add(vwvvwiVisionWorkflowItemViewModel.VisionWorkflowItem)
			End If
		Next
		If (vwiSyncServerItemModels.Count > 0) Then
			' A failed sync update stops the save before deletes or the full update are sent.
			rsvUpdateReply = Await vwipVisionWorkflowItemProxy.UpdateVisionWorkflowItemListToSyncAsync(True, vwiSyncServerItemModels, False)
			If (Not rsvUpdateReply.Success) Then
				Return rsvUpdateReply
			End If
		End If

		If (SyncItemsToDelete.Count > 0) Then
			rsvUpdateReply = Await vwipVisionWorkflowItemProxy.DeleteVisionWorkflowItemListToSyncAsync(True, SyncItemsToDelete, False)
			If (Not rsvUpdateReply.Success) Then
				Return rsvUpdateReply
			End If
		End If

		' Every changed item is sent here, whether or not it was in either sync list.
		Dim vwiServerItemModels As List(Of VisionWorkflowItemModel) = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(VisionWorkflowItemViewModel) VisionWorkflowItemViewModel.ItemModel).ToList
		If (vwiServerItemModels.Count > 0) Then
			rsvUpdateReply = Await vwipVisionWorkflowItemProxy.UpdateVisionWorkflowItemListAsync(vwiServerItemModels, False)
			If (rsvUpdateReply.Success) Then
				Dim vwriServerItemResultModel As ServerLKModelReplyContext(Of LKVisionWorkflowItemModel)
				' After a successful full update, each added or modified item gets a fresh lookup
				' model from the server. A failed lookup leaves that item's old lookup model in
				' place.
				For Each uvmVWI In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					vwriServerItemResultModel = Await vwipVisionWorkflowItemProxy.VisionWorkflowItemLookupItemAsync(uvmVWI.VisionWorkflowItem, False)
					If (vwriServerItemResultModel.Success) Then
						If (uvmVWI.LKVisionWorkflowItemViewModel IsNot Nothing) Then uvmVWI.LKVisionWorkflowItemViewModel.LKVisionWorkflowItemModel = vwriServerItemResultModel.Model
					End If
				Next
			End If

			' UpdateProgress is bumped whenever the full update was attempted, even if it failed.
			If (ParentRecordCardViewModel IsNot Nothing) Then ParentRecordCardViewModel.UpdateProgress += 1
		End If

		' The result of the last call made is returned, so an earlier success can be hidden by a
		' later failure and the reverse.
		Return rsvUpdateReply

	End Function
#End Region

#Region "Lookup"
	''' <summary>
	''' The guard makes repeat calls no-ops. Dependent instances only set the flag, since their
	''' lookups come from the parent.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		Dim lkTortenixFormReply As ServerLKModelListReplyContext(Of LKTortenixFormModel)
		Dim lkVisionObservationReply As ServerLKModelListReplyContext(Of LKVisionObservationModel)

		If (Not LookupsLoaded) Then
			' The flag is set before any await, so a second call made while this one is still
			' loading returns at once instead of loading again.
			LookupsLoaded = True
			If (Not IsDependancyViewModel) Then
				Dim vwiProxy As New TortenixFormProxy
				lkTortenixFormReply = Await vwiProxy.TortenixFormLookupAsync("", False)
				Dim lkTortenixFormVM As New List(Of LKTortenixFormViewModel)
				If (lkTortenixFormReply.Success) Then
					For Each lkTortenixFormMdl In lkTortenixFormReply.ModelList
						lkTortenixFormVM.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = lkTortenixFormMdl})
					Next
					TortenixFormLK = lkTortenixFormVM
				Else
					' On failure an empty list is stored instead of Nothing, so
					' AvailableTortenixFormLK can still filter it.
					TortenixFormLK = New List(Of LKTortenixFormViewModel)
				End If
				RaisePropertyChanged("AvailableTortenixFormLK")
				RaisePropertyChanged("TortenixForm_DisplayName")
				RaisePropertyChanged("TortenixForm_DisplayName")
				Dim vwiVisionObservationProxy As New VisionObservationProxy
				lkVisionObservationReply = Await vwiVisionObservationProxy.VisionObservationLookupAsync("", False)
				Dim lkVisionObservationVM As New List(Of LKVisionObservationViewModel)
				If (lkVisionObservationReply.Success) Then
					For Each lkVisionObservationMdl In lkVisionObservationReply.ModelList
						lkVisionObservationVM.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = lkVisionObservationMdl})
					Next
					VisionObservationLK = lkVisionObservationVM
				Else
					' As with forms, a failed reply leaves an empty list rather than Nothing.
					VisionObservationLK = New List(Of LKVisionObservationViewModel)
				End If
				RaisePropertyChanged("AvailableVisionObservationLK")
				RaisePropertyChanged("VisionObservation_DisplayName")
				RaisePropertyChanged("VisionObservation_DisplayName")
			End If
		End If

		Return True

	End Function
#End Region

End Class
