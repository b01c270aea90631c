#Region "Imports"
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
#End Region

Public Class ContactActivityItemViewModelCollection
	Inherits ListBaseViewModelCollection(Of ContactActivityItemViewModel)
#Region " Constructors "
	''' <summary>
	''' This is used when placing ContactActivityItem within another Card's collection...  ContactActivityItemDetail
	''' </summary>
	''' <remarks>A ContactActivityItem CollectionListView will expect another form.</remarks>
	Public Sub New()
		' The parents stay Nothing here, so stage counting and progress reporting are skipped.
		MyBase.New()
	End Sub

	''' <summary>
	''' A Tortenix List will expect this form.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		' Without an explicit parent, the record card is used as the parent.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

#Region " Load Lists "

	' Now lets fill the ObservableCollection with items from the server.
	Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel))
		If ServerReply.Success Then
			' The list is cleared only on success, so a failed reply leaves the earlier items in
			' place.
			Me.vmList.Clear()
			For Each entry In ServerReply.ModelList
				Dim li As New ContactActivityItemViewModel(Me, True) With {.ItemModelBase = entry}
			Next
			RaisePropertyChanged(NameOf(vmList))
			RaisePropertyChanged(NameOf(vmFilteredList))
		End If
		' Runs whether or not the reply succeeded, so after a failure the selection is still reset
		' on the old items.
		If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
	End Sub

	' Now lets fill the ObservableCollection with items from the existing collection.
	Public Sub LoadDependantList(ByVal ItemList As List(Of ContactActivityItemModel))
		'
		' Fill Local Collections
		'
		Me.vmList = New ObservableCollection(Of ContactActivityItemViewModel)
		For Each entry In ItemList
			Dim li As New ContactActivityItemViewModel(Me, True) With {.ItemModel = entry}
		Next
		'
		' Set Selected Item
		'
		If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
		'
		' Tell The Page Everything Changed
		'
		RaisePropertyChanged(NameOf(vmList))
		RaisePropertyChanged(NameOf(vmFilteredList))
	End Sub

#End Region


	''' <summary>
	''' This is soley here as mimic to LKContactActivityItemViewModel (RecordCard -> RecordGroup [LK's] -> ListItems)
	''' </summary>
	Public Function Add(ByVal ContactActivityItemModel As ContactActivityItemModel) As ContactActivityItemViewModel
		Dim li As New ContactActivityItemViewModel(Me, True) With {.ID = ContactActivityItemModel.ContactActivityItem,
																																		.ItemModelBase = ContactActivityItemModel}
		Add = li
	End Function

	Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

		' The ID must belong to an item in vmList; otherwise FirstOrDefault yields Nothing and the
		' call throws.
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")

	End Sub

	Public Sub IncrementUpdateStages()
		If Not ParentRecordCardViewModel Is Nothing Then
			' Adds at most one stage per call, and only when some item with a model is added,
			' modified or deleted. That is the same condition under which UpdateListAsync bumps
			' UpdateProgress, so the two counts stay paired.
			If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentRecordCardViewModel.UpdateStages += 1
		End If
	End Sub

	''' <summary>
	''' The design-time instance has no parents, so it never reports stages or progress.
	''' </summary>
	Public Shared ReadOnly Property ContactActivityItemViewModelCollection_DesignMode As ContactActivityItemViewModelCollection
		Get
			Dim RvMvm As New ContactActivityItemViewModelCollection
			RvMvm.vmList.Add(ContactActivityItemViewModel.ContactActivityItemViewModel_DesignMode)
			Return RvMvm
		End Get
	End Property
#End Region

#Region " Overrides "

	''' <summary>
	''' Retreives a single item based on the criteria entered
	''' </summary>
	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
		'
		' Validate
		'
		Dim ServerReply As ServerModelReplyContext(Of ContactActivityItemModel)
		'
		' Get
		'
		Dim server As New ContactActivityItemProxy
		ServerReply = Await server.GetContactActivityItemAsync(ID, False)
		If ServerReply.Success Then
			' A successful reply without a model leaves the current list untouched.
			If Not ServerReply.Model Is Nothing Then
				Me.vmList.Clear()

				Dim li As New ContactActivityItemViewModel(Me, True) With {
																								.ItemModelBase = ServerReply.Model}
				If Not Me.IsDependancyViewModel Then
					Me.LookupsLoaded = Await Me.LoadLookups()
				End If

				Me.SetSelected(-1, True)
				RaisePropertyChanged(NameOf(vmList))
				RaisePropertyChanged(NameOf(vmFilteredList))
			End If
		End If
		Return ServerReply

	End Function

	''' <summary>
	''' Retreives the items based on the criteria entered
	''' </summary>
	Public Async Function GetItemsByContactID(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		'
		' Validate
		'
		Dim ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel)
		'
		' GetItems
		'
		Dim server As New ContactActivityItemProxy
		ServerReply = Await server.GetContactActivityItemByContactIDAsync(ContactID, False)
		Me.LoadList(ServerReply)

		' Lookups load even when the server reply failed. A dependency list inside another card
		' skips them.
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If

		Return ServerReply

	End Function

	''' <summary>
	''' Retreives the items based on the criteria entered
	''' </summary>
	Public Async Function GetItemsByRecipient(ByVal Recipient As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		'
		' Validate
		'
		Dim ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel)
		'
		' GetItems
		'
		Dim server As New ContactActivityItemProxy
		ServerReply = Await server.GetContactActivityItemByRecipientAsync(Recipient, False)
		Me.LoadList(ServerReply)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If

		Return ServerReply

	End Function

	''' <summary>
	''' Retreives the items based on the criteria entered
	''' </summary>
	Public Async Function GetItemsByContactActivity(ByVal ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		'
		' Validate
		'
		Dim ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel)
		'
		' GetItems
		'
		Dim server As New ContactActivityItemProxy
		ServerReply = Await server.GetContactActivityItemByContactActivityAsync(ContactActivity, False)
		Me.LoadList(ServerReply)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If

		Return ServerReply

	End Function

	''' <summary>
	''' Retreives the items based on the criteria entered
	''' </summary>
	Public Async Function GetItemsByLinkTypeLinkID(ByVal LinkType As Integer, ByVal LinkID As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		'
		' Validate
		'
		Dim ServerReply As ServerModelListReplyContext(Of ContactActivityItemModel)
		'
		' GetItems
		'
		Dim server As New ContactActivityItemProxy
		ServerReply = Await server.GetContactActivityItemByLinkTypeLinkIDAsync(LinkType, LinkID, False)
		Me.LoadList(ServerReply)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If

		Return ServerReply

	End Function

	''' <summary>
	''' Sends the added, modified and deleted items to the server
	''' </summary>
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		'
		' Validate
		'
		Dim ServerReply As New ServerReplyContext
		'
		' Update
		'
		Dim server As New ContactActivityItemProxy

		' Pass 1 -- This updates the parent within the appropriate order for the foreign key
		Dim ModelListSync As New List(Of syncContactActivityItemModel)
		Dim DeleteListSync As New List(Of Guid)
		For Each item In (From i In vmList Where Not i.ItemModelBase Is Nothing AndAlso i.ItemModelBase.IsAddedOrModifiedOrDeleted)
			' An item whose lookup has ModifyProperties set goes to the sync update even when it
			' is also deleted. Only the other deleted items reach the delete list.
			If Not item.LKContactActivityItemViewModel Is Nothing AndAlso item.LKContactActivityItemViewModel.ModifyProperties Then
				Dim ModelSync As New syncContactActivityItemModel
				With ModelSync
					.ContactActivityItem = item.ContactActivityItem
					.ContactActivity = item.ContactActivity
					.ContactID = item.ContactID
					.Recipient = item.Recipient
					.ToAddress = item.ToAddress
					.Annotation = item.Annotation
					.SubstitutionValues = item.SubstitutionValues
					.LinkType = item.LinkType
					.LinkID = item.LinkID
					.CCopy = item.CCopy
					.BCCopy = item.BCCopy
					.ViewedDate = item.ViewedDate
					.Archive = item.Archive
				End With
				ModelListSync.Add(ModelSync)
			ElseIf item.ItemModelBase.IsDeleted Then
				DeleteListSync.Add(item.ContactActivityItem)
			End If
		Next
		' Push Sync List
		If ModelListSync.Count > 0 Then
			' The sync update runs before the deletes. Either failing returns at once, so the
			' later passes never run, and nothing already sent is undone here.
			ServerReply = Await server.UpdateContactActivityItemListToSyncAsync(True, ModelListSync, False)
			If Not ServerReply.Success Then
				Return ServerReply
			End If
		End If
		' Delete Sync List
		If DeleteListSync.Count > 0 Then
			ServerReply = Await server.DeleteContactActivityItemListToSyncAsync(True, DeleteListSync, False)
			If Not ServerReply.Success Then
				Return ServerReply
			End If
		End If
		' Pass 2
		Dim ModelList As List(Of ContactActivityItemModel) = (From On1 In (From i In vmList Where Not i.ItemModelBase Is Nothing AndAlso i.ItemModelBase.IsAddedOrModifiedOrDeleted) Select On1.ItemModel).ToList
		If ModelList.Count > 0 Then
			ServerReply = Await server.UpdateContactActivityItemListAsync(ModelList, False)
			' Pass 3 - Handle Lookups
			If ServerReply.Success Then
				' Runs only after pass 2 succeeds and covers only added or modified items. It
				' makes one lookup request per item, so 5 such items mean 5 calls. A failed lookup
				' is skipped and does not change the reply returned.
				For Each entry In (From i In vmList Where Not i.ItemModelBase Is Nothing AndAlso i.ItemModelBase.WasAddedOrModified)
					Dim ServerLKReply As ServerLKModelReplyContext(Of LKContactActivityItemModel) = Await server.ContactActivityItemLookupItemAsync(entry.ContactActivityItem, False)
					If ServerLKReply.Success Then
						If Not entry.LKContactActivityItemViewModel Is Nothing Then entry.LKContactActivityItemViewModel.LKContactActivityItemModel = ServerLKReply.Model
					End If
				Next
			End If
			' What is IsDependancyViewModel?  Its when this is inside of another Card and doesn't have it's own save button.
			If Not Me.ParentRecordCardViewModel Is Nothing Then
				' Counts once per save that sent anything, even when pass 2 failed. This matches
				' IncrementUpdateStages, which uses the same filter.
				Me.ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If
		' With no changed items no request is sent, and the ServerReplyContext is returned as
		' constructed.
		Return ServerReply

	End Function

	''' <summary>
	''' Completes at once with True, so LookupsLoaded is always set to True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		'
		' RunQuery
		'
		Return Await System.Threading.Tasks.Task.FromResult(True)

	End Function
#End Region


End Class
