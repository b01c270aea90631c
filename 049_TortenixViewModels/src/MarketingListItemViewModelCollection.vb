' Wraps marketing list item models in view models for a bindable list, loaded through
' MarketingListItemProxy by item ID, contact ID or marketing list, or from a list a parent hands
' in. Loads end with SetSelected and change notices for vmList and vmFilteredList. Lookups load
' afterwards only when the collection is not a dependency. UpdateListAsync saves changes in three
' steps (sync upserts, sync deletes, then the full changed models) and reports progress to the
' parent record card, whose stage count IncrementUpdateStages raises.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class MarketingListItemViewModelCollection
	Inherits ListBaseViewModelCollection(Of MarketingListItemViewModel)

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' ParentViewModel falls back to the record card when none is given. The collection counts as a
	''' dependency unless told otherwise, which makes the Get methods skip LoadLookups.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
		MyBase.New()
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

	''' <summary>
	''' On a failed reply the old contents stay, yet SetSelected still runs if they are non-empty,
	''' because the count check sits outside the Success test.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of MarketingListItemModel))
		If ServerReply.Success Then
			vmList.Clear()
			For Each MarketingListItemModel In ServerReply.ModelList
				Dim MarketingListItemViewModel As New MarketingListItemViewModel(Me, True)
				MarketingListItemViewModel.ItemModelBase = MarketingListItemModel
			Next
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
	End Sub

	''' <summary>
	''' Swaps in a new collection instead of clearing the old one, so the vmList notice at the end
	''' is what tells bindings about it. No server call or lookup load happens here.
	''' </summary>
	Public Sub LoadDependantList(ItemList As List(Of MarketingListItemModel))
		vmList = New ObjectModel.ObservableCollection(Of MarketingListItemViewModel)
		For Each MarketingListItemModel In ItemList
			Dim MarketingListItemViewModel As New MarketingListItemViewModel(Me, True) With
			{
				.ItemModel = MarketingListItemModel
			}
		Next
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")
	End Sub

	Public Overloads Function Add(MarketingListItemModel As MarketingListItemModel) As MarketingListItemViewModel
		Dim MarketingListItemViewModel As New MarketingListItemViewModel(Me, True)
		' ID is set from the model's key so RefreshModifiedItem can later find this item.
		MarketingListItemViewModel.ID = MarketingListItemModel.MarketingListItem
		MarketingListItemViewModel.ItemModelBase = MarketingListItemModel
		Return MarketingListItemViewModel
	End Function

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' An empty property name signals that every property changed. An unmatched ID does nothing
		' because of the null-conditional call.
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault?.RaisePropertyChanged("")
	End Sub

	Public Sub IncrementUpdateStages()
		If ParentRecordCardViewModel Is Nothing Then
			Exit Sub
		End If
		' At most one stage is added per call, and only when some item has a model that is added,
		' modified or deleted.
		If vmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count = 0 Then Exit Sub
		ParentRecordCardViewModel.UpdateStages += 1
	End Sub

	Public Shared ReadOnly Property MarketingListItemViewModelCollection_DesignMode As MarketingListItemViewModelCollection
		Get
			' A new collection with one design-time item is built on every access.
			Dim MarketingListItemViewModelCollection As New MarketingListItemViewModelCollection
			MarketingListItemViewModelCollection.vmList.Add(MarketingListItemViewModel.MarketingListItemViewModel_DesignMode)
			Return MarketingListItemViewModelCollection
		End Get
	End Property

	Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		Dim proxy As New MarketingListItemProxy
		Dim ServerReply = Await proxy.GetMarketingListItemAsync(ID, False)
		If ServerReply.Success Then
			' A successful reply without a model returns early and leaves the current list
			' untouched.
			If ServerReply.Model Is Nothing Then
				Return ServerReply
			End If
			vmList.Clear()
			Dim MarketingListItemViewModel As New MarketingListItemViewModel(Me, True)
			MarketingListItemViewModel.ItemModelBase = ServerReply.Model
			If IsDependancyViewModel = False Then
				LookupsLoaded = Await LoadLookups()
			End If
			SetSelected(-1, True)
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		Return ServerReply
	End Function

	Public Async Function GetItemsByContactID(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of MarketingListItemModel))
		Dim proxy As New MarketingListItemProxy
		Dim ServerReply = Await proxy.GetMarketingListItemByContactIDAsync(ContactID, False)
		' LoadList handles the reply, including a failure, and the reply is returned whatever its
		' outcome.
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	Public Async Function GetItemsByMarketingList(MarketingList As Guid) As Task(Of ServerModelListReplyContext(Of MarketingListItemModel))
		Dim proxy As New MarketingListItemProxy
		Dim ServerReply = Await proxy.GetMarketingListItemByMarketingListAsync(MarketingList, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		Dim ServerReply As New ServerReplyContext
		Dim proxy As New MarketingListItemProxy
		Dim syncMarketingListItems As New List(Of syncMarketingListItemModel)
		Dim syncDeleteMarketingListItems As New List(Of Guid)
		' Example: if A's lookup has ModifyProperties set, B is deleted and C is only modified,
		' then the upsert list is A, the delete list is B and the final update sends A, B and C.
		' An item that is deleted and also flagged goes only to the upserts, because of the
		' ElseIf.
		For Each MarketingListItemViewModel In vmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsAddedOrModifiedOrDeleted))
			If MarketingListItemViewModel.LKMarketingListItemViewModel IsNot Nothing AndAlso MarketingListItemViewModel.LKMarketingListItemViewModel.ModifyProperties Then
				Dim syncMarketingListItem As New syncMarketingListItemModel
				With syncMarketingListItem
					.MarketingListItem = MarketingListItemViewModel.MarketingListItem
					.MarketingList = MarketingListItemViewModel.MarketingList
					.ContactID = MarketingListItemViewModel.ContactID
				End With
				syncMarketingListItems.Add(syncMarketingListItem)
			ElseIf MarketingListItemViewModel.ItemModelBase.IsDeleted Then
				syncDeleteMarketingListItems.Add(MarketingListItemViewModel.MarketingListItem)
			End If
		Next
		If syncMarketingListItems.Count > 0 Then
			ServerReply = Await proxy.UpdateMarketingListItemListToSyncAsync(True, syncMarketingListItems, False)
			' A failed sync call returns at once, so the full model update does not run.
			If Not ServerReply.Success Then Return ServerReply
		End If
		If syncDeleteMarketingListItems.Count > 0 Then
			ServerReply = Await proxy.DeleteMarketingListItemListToSyncAsync(True, syncDeleteMarketingListItems, False)
			If Not ServerReply.Success Then Return ServerReply
		End If
		Dim MarketingListItemModels = (From MarketingListItemViewModel As MarketingListItemViewModel In vmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsAddedOrModifiedOrDeleted)) Select MarketingListItemViewModel.ItemModel).ToList
		If MarketingListItemModels.Count > 0 Then
			ServerReply = Await proxy.UpdateMarketingListItemListAsync(MarketingListItemModels, False)
			If ServerReply.Success Then
				' After a successful save, each added or modified item refetches its lookup model
				' one call at a time. A failed lookup is skipped without changing the returned
				' reply.
				For Each MarketingListItemViewModel In vmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.WasAddedOrModified))
					Dim LKMarketingListItemReply = Await proxy.MarketingListItemLookupItemAsync(MarketingListItemViewModel.MarketingListItem, False)
					If LKMarketingListItemReply.Success Then
						If MarketingListItemViewModel.LKMarketingListItemViewModel IsNot Nothing Then
							MarketingListItemViewModel.LKMarketingListItemViewModel.LKMarketingListItemModel = LKMarketingListItemReply.Model
						End If
					End If
				Next
			End If
			' UpdateProgress rises even when the update failed, as long as there were changed
			' models to send.
			If ParentRecordCardViewModel IsNot Nothing Then
				ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If
		' With nothing to send, this is the ServerReplyContext created at the start.
		Return ServerReply
	End Function

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		' Completes at once with True, so non-dependency loads set LookupsLoaded to True.
		Return Await Task.FromResult(True)
	End Function
End Class
