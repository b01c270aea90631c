' Wraps group equipment records in a list of view models that can be loaded from the server,
' edited, and written back in stages. Loading goes through LoadList, LoadDependantList or GetItem,
' each of which rebuilds vmList, reselects, and raises change notifications for vmList and
' vmFilteredList. Saving goes through UpdateListAsync, which reads the pending flags on each
' item's ItemModelBase. Group lookups are either fetched once by LoadLookups or, when
' IsDependancyViewModel is set, read by name from ParentViewModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class GroupEquipmentViewModelCollection
	Inherits ListBaseViewModelCollection(Of GroupEquipmentViewModel)

#Region "Constructors"
	Sub New()
	End Sub

	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
						ParentContainerViewModel As IContainerViewModel,
						Optional ParentViewModel As ICommonViewModel = Nothing,
						Optional IsDependancyViewModel As Boolean = True)
		' ParentViewModel falls back to the record card, so lookup reads in dependency mode go to
		' the card unless another parent is passed.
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
	''' A failed reply leaves vmList unchanged, and the selection step below still runs on the old
	''' items.
	''' </summary>
	Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of GroupEquipmentModel))
		If ServerReply.Success Then
			vmList.Clear()
			For Each eqmt In ServerReply.ModelList
				' Each item is built with this collection as its parent and only its ItemModelBase
				' set, so its ID is not assigned here as it is in Add.
				Dim new_eqmt As New GroupEquipmentViewModel(Me, True)
				new_eqmt.ItemModelBase = eqmt
			Next
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
	End Sub

'--------------------------------------------------------------------------------------
'																		LoadDependantList
'--------------------------------------------------------------------------------------
	Public Sub LoadDependantList(ItemList As List(Of GroupEquipmentModel))
		' Assigns a new collection instead of clearing the old one, so bindings see the swap only
		' through the notifications raised after selection.
		vmList = New ObjectModel.ObservableCollection(Of GroupEquipmentViewModel)
		For Each equipment In ItemList
			Dim new_Equipment As New GroupEquipmentViewModel(Me, True) With {.ItemModel = equipment}
		Next
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")
	End Sub

	''' <summary>
	''' Sets both ID, from the model's GroupEquipment key, and ItemModelBase, then returns the new
	''' view model.
	''' </summary>
	Function Add(GroupEquipmentModel As GroupEquipmentModel) As GroupEquipmentViewModel
		Add = New GroupEquipmentViewModel(Me, True) With {.ID = GroupEquipmentModel.GroupEquipment, .ItemModelBase = GroupEquipmentModel}
	End Function

'--------------------------------------------------------------------------------------
'																		RefreshModifedItem
'--------------------------------------------------------------------------------------
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' Expects an item with this ID to exist, because FirstOrDefault gives Nothing when none
		' matches.
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
	End Sub

#Region "Update Methods"

	''' <summary>
	''' Adds at most one stage per call, however many items are pending. For example, three changed
	''' items raise UpdateStages by 1.
	''' </summary>
	Sub IncrementUpdateStages()
		If Me.ParentRecordCardViewModel IsNot Nothing Then
			' Count is converted to Boolean, so any nonzero count counts as True.
			If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
										x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
				ParentRecordCardViewModel.UpdateStages += 1
			End If
		End If
	End Sub
#End Region

#End Region

#Region "Properties"
	'----------------------------------------------------------------------------------------------------------------------
	'																	GroupLK
	'----------------------------------------------------------------------------------------------------------------------
	Dim m_GroupLK As List(Of LKGroupViewModel)
	''' <summary>
	''' In dependency mode the getter reads the parent's GroupLK and ignores the local field, which
	''' the setter still writes.
	''' </summary>
	Public Property GroupLK As List(Of LKGroupViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("GroupLK")
			Else
				Return m_GroupLK
			End If
		End Get
		Set(value As List(Of LKGroupViewModel))
			m_GroupLK = value
		End Set
	End Property

	ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("AvailableGroupLK")
			Else
				' Drops archived groups. It relies on GroupLK having been set by LoadLookups
				' first.
				Return GroupLK.Where(Function(x) Not x.Archive).ToList
			End If
		End Get
	End Property

#End Region

#Region "Design Mode"
	''' <summary>
	''' Gives designers a collection with a single sample item.
	''' </summary>
	Shared ReadOnly Property GroupEquipmentViewModelCollection_DesignMode As GroupEquipmentViewModelCollection
		Get
			Dim new_item As New GroupEquipmentViewModelCollection
			new_item.vmList.Add(GroupEquipmentViewModel.GroupEquipmentViewModel_DesignMode)
			Return new_item
		End Get
	End Property

#End Region

#Region "Server Methods"

'------------------------------------------------------------------------------------------------
'																	GetItem
'------------------------------------------------------------------------------------------------
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
		' Replaces the list with the one returned record. When the reply succeeds but has no
		' model, the list is left as it was, and the reply is returned in every case.
		Dim dcProxy As New GroupEquipmentProxy
		Dim ServerReply = Await dcProxy.GetGroupEquipmentAsync(ID, False)
		If ServerReply.Success Then
			If ServerReply.Model IsNot Nothing Then
				vmList.Clear()
				Dim new_equipment = New GroupEquipmentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
				' Lookups are loaded before selection, so bound lookup lists are filled when the
				' selected item is shown.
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

'------------------------------------------------------------------------------------------------
'																	GetItemsByGroupID
'------------------------------------------------------------------------------------------------
	Public Async Function GetItemsByGroupID(GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))
		' The list is loaded before the lookups, and the reply is returned whether or not it
		' succeeded.
		Dim dcProxy As New GroupEquipmentProxy
		Dim ServerReply = Await dcProxy.GetGroupEquipmentByGroupIDAsync(GroupID, False)
		LoadList(ServerReply)
		If Not IsDependancyViewModel Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function


'------------------------------------------------------------------------------------------------
'																	UpdateListAsync
'------------------------------------------------------------------------------------------------
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		' When no item is pending, this default reply is what gets returned.
		Dim ServerReply As New ServerReplyContext
		Dim proxy As New GroupEquipmentProxy
		Dim sync_update_list As New List(Of syncGroupEquipmentModel)
		Dim delete_list As New List(Of Guid)

		For Each ChildViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
																x.ItemModelBase.IsAddedOrModifiedOrDeleted) 'get updates and deletes

			' An item whose lookup view model reports ModifyProperties goes to the sync list even
			' if it is also deleted, because the delete branch is an ElseIf.
			If ChildViewModel.LKGroupEquipmentViewModel IsNot Nothing AndAlso ChildViewModel.LKGroupEquipmentViewModel.ModifyProperties Then
				Dim syncmodel As New syncGroupEquipmentModel
				With syncmodel
					.GroupEquipment = ChildViewModel.GroupEquipment
					.GroupEquipmentDsc = ChildViewModel.GroupEquipmentDsc
					.GroupID = ChildViewModel.GroupID
					.SizeRequired = ChildViewModel.SizeRequired
					.SizeExample = ChildViewModel.SizeExample
					.Mandatory = ChildViewModel.Mandatory
					.Cost = ChildViewModel.Cost
				End With
				sync_update_list.Add(syncmodel)
			ElseIf ChildViewModel.ItemModelBase.IsDeleted Then
				delete_list.Add(ChildViewModel.GroupEquipment)
			End If
		Next

		' Sync updates are sent before deletes, and a failure in either step returns at once, so
		' later steps are skipped.
		If sync_update_list.Count > 0 Then
			ServerReply = Await proxy.UpdateGroupEquipmentListToSyncAsync(True, sync_update_list, False)
			If Not ServerReply.Success Then
				Return ServerReply
				Exit Function
			End If
		End If

		If delete_list.Count > 0 Then
			ServerReply = Await proxy.DeleteGroupEquipmentListToSyncAsync(True, delete_list, False)
			If Not ServerReply.Success Then
				Return ServerReply
				Exit Function
			End If
		End If

		' All pending items are then sent as full models, including any already sent in the sync
		' and delete steps.
		Dim equipment_updates = vmList.Where(Function(GroupEquipmentViewModel) GroupEquipmentViewModel.ItemModelBase IsNot Nothing AndAlso
																GroupEquipmentViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(GroupEquipmentViewModel) GroupEquipmentViewModel.ItemModel).ToList
		If equipment_updates.Count > 0 Then
			ServerReply = Await proxy.UpdateGroupEquipmentListAsync(equipment_updates, False)
			If ServerReply.Success Then
				' After a successful save, each added or modified item has its lookup model
				' fetched again, so displayed lookup values match the server copy.
				For Each child In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
													x.ItemModelBase.WasAddedOrModified)
					Dim LKReply = Await proxy.GroupEquipmentLookupItemAsync(child.GroupEquipment, False)
					If LKReply.Success Then
						If child.LKGroupEquipmentViewModel IsNot Nothing Then
							child.LKGroupEquipmentViewModel.LKGroupEquipmentModel = LKReply.Model
						End If
					End If
				Next
			End If

			' Progress is counted whenever there were pending items, even if the full update
			' failed.
			If ParentRecordCardViewModel IsNot Nothing Then
				ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If

		Return ServerReply

	End Function

#End Region

#Region "Lookups"
	'----------------------------------------------------------------------------------------------------------------------
	'																	LoadLookups
	'----------------------------------------------------------------------------------------------------------------------
	Overrides Async Function LoadLookups() As Task(Of Boolean)
		' The flag is set before the first Await, so a second call made while loading is still
		' running returns True without loading again.
		If Not LookupsLoaded Then
			LookupsLoaded = True
			' In dependency mode nothing is fetched, because the lookups are read from the parent
			' instead.
			If Not IsDependancyViewModel Then
				Dim dcProxy As New GroupProxy
				Dim serverReply = Await dcProxy.GroupLookupAsync("", False)
				Dim ListItems As New List(Of LKGroupViewModel)
				If serverReply.Success Then
					For Each LKGroupModel In serverReply.ModelList
						Dim new_GroupLK As New LKGroupViewModel With {.LKGroupModel = LKGroupModel}
						ListItems.Add(new_GroupLK)
					Next
					GroupLK = ListItems
				Else
					' A failed lookup call leaves an empty list rather than Nothing, so the
					' Archive filter in AvailableGroupLK still works.
					GroupLK = New List(Of LKGroupViewModel)
				End If
				RaisePropertyChanged("AvailableGroupLK")
				RaisePropertyChanged("Group_DisplayName")
				RaisePropertyChanged("GroupID_DisplayName")
			End If
		End If
		' Returns True even when the lookup call failed, so callers that set LookupsLoaded from
		' this result cannot detect the failure.
		Return True
	End Function
#End Region

End Class
