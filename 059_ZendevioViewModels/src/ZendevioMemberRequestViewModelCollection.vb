Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Crypto
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.ComponentModel

''' <summary>
''' ZendevioMemberRequest view model collection class which manages retrieval, modification and updating of ZendevioMemberRequest data in the database.
''' </summary>
Public Class ZendevioMemberRequestViewModelCollection
	Inherits ListBaseViewModelCollection(Of ZendevioMemberRequestViewModel)
	''' <summary>
	''' Leaves both parent references Nothing, so IncrementUpdateStages and the progress step in
	''' UpdateListAsync do nothing for this instance.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>  
	''' Specialised constructor for use only by derived class.  
	''' </summary>  
	Public Sub New(
          ParentUpdateableViewModel As IUpdateableViewModel,
          ParentContainerViewModel As IContainerViewModel,
          Optional ParentViewModel As IUpdateableViewModel = Nothing,
          Optional IsDependancyViewModel As Boolean = True
       )

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' With no separate parent given, the updateable parent also serves as the general
		' parent.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If

		MyBase.IsDependancyViewModel = IsDependancyViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>Increment updateable view model update stages count when updateable list children modified</summary>
	Public Sub IncrementUpdateStages()
		' Adds one stage for the whole list, and only when at least one item is added,
		' modified or deleted.
		If ParentUpdateableViewModel IsNot Nothing AndAlso (Aggregate x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted() Into Count()) <> 0 Then
			ParentUpdateableViewModel.UpdateStages += 1R
		End If
	End Sub


	''' <summary>ZendevioMemberRequest design-time data for use in standalone UI development.</summary>
	Public Shared ReadOnly Property ZendevioMemberRequestViewModelCollection_DesignMode As ZendevioMemberRequestViewModelCollection
		Get
			Dim VmColl As New ZendevioMemberRequestViewModelCollection
			VmColl.VmList.Add(ZendevioMemberRequestViewModel.ZendevioMemberRequestViewModel_DesignMode)
			Return VmColl
		End Get
	End Property

	''' <summary>
	''' Updates the ZendevioMemberRequest list to the database in a single transaction.
	''' </summary>
	Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
		Dim ServerReply As New ServerReplyContext()

		Select Case True
			Case True
				Dim DataProxy As New ZendevioMemberRequestProxy(UseMaster)
				' Only models needing an update for the chosen ObjectStateAction are sent, all
				' in one call; an empty selection skips the server call and its follow-up.
				Dim Listx = (From ZendevioMemberRequestViewModel In VmList Where ZendevioMemberRequestViewModel.ItemModelBase IsNot Nothing AndAlso ZendevioMemberRequestViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ZendevioMemberRequestViewModel.ItemModel).ToList()
				If Listx.Count > 0 Then

					ServerReply = Await DataProxy.UpdateZendevioMemberRequestListAsync(Listx)
					If Not ServerReply.Success Then
						Return ServerReply
					End If

					'Not using Updates to self because procedure is made up of standard updates to self and where list changes only made then
					' passing it on for audit and logging
					For Each RequestVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
						' A failed follow-up returns at once, so later items get no follow-up
						' and no item has its changes accepted.
						ServerReply = Await RequestVm.AfterUpdateUserCodeAsync()
						If Not ServerReply.Success Then
							Return ServerReply
						End If
					Next

					If Not ParentUpdateableViewModel Is Nothing Then
						' Progress advances by one per batch, not per item.
						ParentUpdateableViewModel.UpdateProgress += 1R
					End If

				End If
		End Select

		' Runs for every item, changed or not, even when nothing was sent. On the first
		' failure that item is marked unmodified and the method returns before changes are
		' accepted.
		For Each RequestVm In VmList
			ServerReply = Await RequestVm.AfterUpdateProcessUserCodeAsync

			If Not ServerReply.Success Then
				RequestVm.Modified = False
				Return ServerReply
			End If
		Next

		' ToList takes a copy first because deleted items are removed from VmList inside the
		' loop.
		For Each RequestVm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			CType(RequestVm.ItemModel, BaseModel).AcceptAllChanges()
			If CType(RequestVm.ItemModel, BaseModel).ObjectState = ObjectStateEnum.Deleted Then
				VmList.Remove(RequestVm)
			End If
		Next

		' Holds the reply from the last step that ran; with an empty list this is the
		' ServerReplyContext created at the start.
		Return ServerReply
	End Function

	''' <summary>
	''' This list has no lookups, so loading them always reports success.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		Return Await Task.FromResult(True)
	End Function


	''' <summary>
	''' Retrieve ZendevioMemberRequest single record from database and load to view model.  
	''' </summary>  
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
		Dim ServerModelReply As ServerModelReplyContext(Of ZendevioMemberRequestModel) = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestAsync(ID)

		' On failure or a missing model the current list is left untouched, but the reply is
		' still returned.
		If ServerModelReply.Success AndAlso ServerModelReply.Model IsNot Nothing Then

			VmList.Clear()

			Await New ZendevioMemberRequestViewModel(Me, True, ServerModelReply.Model).InitialiseDataloadAsync()

			' Only a standalone collection loads lookups.
			If Not IsDependancyViewModel Then
				LookupsLoaded = Await LoadLookupsAsync()
			End If

			RefreshCollectionList(SetCurrentRecordEnum.LastItem)
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If

		Return ServerModelReply
	End Function

	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim ModelListReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel)

		Using DataProxy = New ZendevioMemberRequestProxy(UseMaster)

			ModelListReply = Await DataProxy.GetZendevioMemberRequestListAsync(False, Offset, Take)

			' Only the first page (offset 0) clears the list; later pages are appended to it.
			Await LoadListAsync(ModelListReply, Offset = 0)

		End Using

		Return ModelListReply.ToServerReplyContext()
	End Function


	''' <summary>
	''' Retrieve ZendevioMemberRequest collection from database and load to view model.  
	''' </summary>  

	Public Async Function GetItemsByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim ModelListReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel) = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestByZendevioGroupAsync(ZendevioGroup)

		Await LoadListAsync(ModelListReply)

		If Not IsDependancyViewModel Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

		Return ModelListReply

	End Function

	''' <summary>
	''' Retrieve ZendevioMemberRequest collection from database and load to view model.  
	''' </summary>  

	Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim ModelListReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel) = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestByZendevioIDAsync(ZendevioID)

		Await LoadListAsync(ModelListReply)

		If Not IsDependancyViewModel Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

		Return ModelListReply

	End Function

	''' <summary>
	''' Retrieve ZendevioMemberRequest collection from database and load to view model.  
	''' </summary>  

	Public Async Function GetItemsByProcessedByZendevioIDAsync(ProcessedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim ModelListReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel) = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestByProcessedByZendevioIDAsync(ProcessedByZendevioID)

		Await LoadListAsync(ModelListReply)

		If Not IsDependancyViewModel Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

		Return ModelListReply

	End Function

	''' <summary>
	''' Retrieve ZendevioMemberRequest collection from database and load to view model.  
	''' </summary>  

	Public Async Function GetItemsByZendevioGroupRequestStatusAsync(ZendevioGroup As Guid, RequestStatus As String) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim ModelListReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel) = Await New ZendevioMemberRequestProxy(UseMaster).GetZendevioMemberRequestByZendevioGroupRequestStatusAsync(ZendevioGroup, RequestStatus)

		Await LoadListAsync(ModelListReply)

		If Not IsDependancyViewModel Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

		Return ModelListReply

	End Function


	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioMemberRequestModel), Optional ClearList As Boolean = True) As Task

		' A failed reply keeps the existing items, but the current record is still refreshed
		' below.
		If ServerReply.Success Then

			If ClearList Then
				VmList.Clear()
			End If

			For Each Model In ServerReply.ModelList
				Await New ZendevioMemberRequestViewModel(Me, True, Model).InitialiseDataloadAsync()
			Next

			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If

		RefreshCollectionList(SetCurrentRecordEnum.LastItem)

	End Function

	Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioMemberRequestModel)) As Task

		Dim VmItem As ZendevioMemberRequestViewModel

		For Each Model In ItemList
			' Matches on the ZendevioMemberRequest key, so known items keep their view model
			' and take the new model. Items missing from ItemList are not removed, and an
			' empty ItemList only refreshes the list.
			VmItem = VmList.Where(Function(x) x.ZendevioMemberRequest = Model.ZendevioMemberRequest).FirstOrDefault
			If VmItem Is Nothing Then
				VmItem = New ZendevioMemberRequestViewModel(Me, True, Model)
			Else
				VmItem.ItemModel = Model
			End If
			Await VmItem.InitialiseDataloadAsync
			Await VmItem.GetLinkedTablesAsync()
		Next

		RefreshCollectionList(SetCurrentRecordEnum.LastItem)
	End Function

End Class
