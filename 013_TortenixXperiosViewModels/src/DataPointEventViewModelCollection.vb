' Holds a list of data point event view models and fills it from DataPointEventProxy, either as
' lookup records or as full models fetched by ID, by page, by contact, by data point, or handed in
' by a parent as dependants. Each loader builds item view models with Me as their owner and awaits
' InitialiseDataloadAsync on each. The full-model loaders by ID, contact and data point then run
' LoadLookupsAsync when the collection is not a dependency. UpdateListAsync saves in a fixed
' order: before-update hooks, a bulk update, a lookup refresh, sync update and delete lists,
' after-update hooks, and finally AcceptAllChanges. The RootViewModel's UpdateStages and
' UpdateProgress counters are advanced by IncrementUpdateStages and UpdateListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class DataPointEventViewModelCollection
	Inherits ListBaseViewModelCollection(Of DataPointEventViewModel)

	''' <summary>
	''' IsDependancyViewModel defaults to True. That makes GetItemAsync and the GetItemsBy loaders
	''' skip LoadLookupsAsync unless a caller passes False.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		MyBase.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

	''' <summary>
	''' Each _ColLabel property first asks UserGetLabelDsc for a label keyed by the field name. Only
	''' when that returns False does it use the language string for the same key, which is given the
	''' English text.
	''' </summary>
	Public ReadOnly Property ContactID_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("ContactID", Label)) Then
				Label = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property DataPoint_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("DataPoint", Label)) Then
				Label = XperiosLanguage.GetLanguageString("DataPoint", "Data Point")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property DataPointEvent_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("DataPointEvent", Label)) Then
				Label = XperiosLanguage.GetLanguageString("DataPointEvent", "Data Point Event")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property DataValue_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("DataValue", Label)) Then
				Label = XperiosLanguage.GetLanguageString("DataValue", "Data Value")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property DataXML_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("DataXML", Label)) Then
				Label = XperiosLanguage.GetLanguageString("DataXML", "Data XML")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property DateTime_ColLabel As String
		Get
			Dim Label As String = ""
			If (Not Me.UserGetLabelDsc("DateTime", Label)) Then
				Label = XperiosLanguage.GetLanguageString("DateTime", "Date Time")
			End If
			Return Label
		End Get
	End Property

	''' <summary>
	''' Adds exactly one stage to the root, however many items changed, and only when at least one
	''' item with a model is added, modified or deleted. For example, three modified rows still add
	''' 1. Without a RootViewModel it does nothing.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If (Me.RootViewModel Is Nothing = False) Then
			If (Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0) Then
				Me.RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	''' <summary>
	''' Fetches one lookup record by ID and wraps it in a view model whose full-model argument is
	''' Nothing. On failure the server's error context is copied into the reply and ReplyObject is
	''' left unset. On success the new view model is also made the current list item.
	''' </summary>
	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DataPointEventViewModel))
		Dim ServerObjectReply As New ServerObjectReplyContext(Of DataPointEventViewModel)()
		Using DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
			'Get the data:
			Dim ServerReply As ServerLKModelReplyContext(Of LKDataPointEventModel) = Await DataPointEventProxy.DataPointEventLookupItemAsync(ID)
			If ServerReply.Success = False Then
				ServerObjectReply.SetError(ServerReply.ErrorContext, "")
			Else
				'Create a new ItemViewModel for the record loaded:
				Dim ItemViewModel As DataPointEventViewModel = New DataPointEventViewModel(Me, True, Nothing, New LKDataPointEventViewModel() With {.LKDataPointEventModel = ServerReply.Model}, False)

				Await ItemViewModel.InitialiseDataloadAsync()
				ServerObjectReply.ReplyObject = ItemViewModel
				Await Me.SetCurrentListItemAsync(ItemViewModel)
			End If
		End Using
		Return ServerObjectReply
	End Function

	''' <summary>
	''' Predicate is passed to the proxy unchanged. The list is cleared before the server call, so
	''' with ClearList True a failed call leaves the collection empty and returns the converted
	''' error. Unlike the by-contact and by-data-point lookups, this method does not skip models
	''' already in VmList, and it is the only lookup loader that calls RefreshCollectionList.
	''' </summary>
	Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If (ClearList) Then
			Me.VmList.Clear()
		End If
		Using DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
			'Get the data:
			Dim ServerReply As ServerLKModelListReplyContext(Of LKDataPointEventModel) = Await DataPointEventProxy.DataPointEventLookupAsync(Predicate)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext()
			Else
				'Update the list.
				For Each DataPointEventModel In ServerReply.ModelList
					' The view model is created with Me as its owner; this method does not add it
					' to VmList itself.
					Dim ItemViewModel As DataPointEventViewModel = New DataPointEventViewModel(Me, True, Nothing, New LKDataPointEventViewModel() With {.LKDataPointEventModel = DataPointEventModel}, False)
					'For all non BO childviewmodels we need to execute their initialise method. (aka DO=NO)
					Await ItemViewModel.InitialiseDataloadAsync()
				Next
			End If
		End Using
		Me.RefreshCollectionList()
		Return New ServerReplyContext()
	End Function

	Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If (ClearList) Then
			Me.VmList.Clear()
		End If
		Using DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
			'Get the data:
			Dim ServerReply As ServerLKModelListReplyContext(Of LKDataPointEventModel) = Await DataPointEventProxy.DataPointEventLookupByContactIDAsync(ContactID)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext()
			Else
				'Update the list.
				For Each DataPointEventModel In ServerReply.ModelList
					' When appending, a record whose DataPointEvent key is already in VmList is
					' skipped. With A and B loaded and the server returning B and C, only C gets a
					' new view model.
					If (ClearList = False AndAlso Me.VmList.Any(Function(x) x.DataPointEvent = DataPointEventModel.DataPointEvent)) Then
						Continue For
					End If
					Dim ItemViewModel As DataPointEventViewModel = New DataPointEventViewModel(Me, True, Nothing, New LKDataPointEventViewModel() With {.LKDataPointEventModel = DataPointEventModel}, False)
					'For all non BO childviewmodels we need to execute their initialise method. (aka DO=NO)
					Await ItemViewModel.InitialiseDataloadAsync()
				Next
			End If
		End Using
		Return New ServerReplyContext()
	End Function
	Public Async Function GetLookupByDataPointAsync(DataPoint As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If (ClearList) Then
			Me.VmList.Clear()
		End If
		Using DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
			'Get the data:
			Dim ServerReply As ServerLKModelListReplyContext(Of LKDataPointEventModel) = Await DataPointEventProxy.DataPointEventLookupByDataPointAsync(DataPoint)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext()
			Else
				'Update the list.
				For Each DataPointEventModel In ServerReply.ModelList
					' This is the same key check as the by-contact lookup: events already in
					' VmList are skipped when ClearList is False.
					If (ClearList = False AndAlso Me.VmList.Any(Function(x) x.DataPointEvent = DataPointEventModel.DataPointEvent)) Then
						Continue For
					End If
					Dim ItemViewModel As DataPointEventViewModel = New DataPointEventViewModel(Me, True, Nothing, New LKDataPointEventViewModel() With {.LKDataPointEventModel = DataPointEventModel}, False)
					'For all non BO childviewmodels we need to execute their initialise method. (aka DO=NO)
					Await ItemViewModel.InitialiseDataloadAsync()
				Next
			End If
		End Using
		Return New ServerReplyContext()
	End Function

	''' <summary>
	''' Unlike the list loaders, the list is cleared only after a successful reply that carries a
	''' model. A failed or empty fetch therefore keeps whatever VmList held. The single item is
	''' built from the full model, with no lookup model.
	''' </summary>
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
		Dim DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
		'Get the data:
		Dim ServerReply As ServerModelReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventModelAsync(ID)

		If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then
			Me.VmList.Clear()
			Dim ItemViewModel As DataPointEventViewModel = New DataPointEventViewModel(Me, True, ServerReply.Model, Nothing, False)
			Await ItemViewModel.InitialiseDataloadAsync()

			'Then we populate all the dependancy record list (if this viewmodel is not a dependancy in another).
			If (Me.IsDependancyViewModel = False) Then
				'Lookup the missing Lookups.
				Dim DataPointEventViewModelCollection As DataPointEventViewModelCollection = Me
				' The alias only sets the collection's own LookupsLoaded flag; with this class's
				' LoadLookupsAsync it becomes True.
				DataPointEventViewModelCollection.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If

			' Both names are raised so that anything watching either the raw or the filtered list
			' is notified.
			Me.RaisePropertyChanged("VmList")
			Me.RaisePropertyChanged("VmFilteredList")
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Paging works through Offset: Offset 0 clears the list and any later offset appends. For
	''' example, Offset 0 with Take 50 replaces the list, then Offset 50 with Take 50 adds the next
	''' rows. The shared XperiosViewModel.IncludeArchive flag is passed with every page, and no
	''' lookups are loaded here.
	''' </summary>
	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Using DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)

			'Get the data:
			Dim ServerReply As ServerModelListReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

			'Populate the list
			Await Me.LoadListAsync(ServerReply, Offset = 0)

			Return ServerReply.ToServerReplyContext()

		End Using
	End Function

	''' <summary>
	''' ClearList defaults to False, so results are appended to what is already loaded, without the
	''' key check the lookup loaders use. LoadLookupsAsync runs for non-dependency collections even
	''' when the server call failed. The typed reply is returned so callers can read ModelList.
	''' </summary>
	Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
		Dim DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
		'Get the data:
		Dim ServerReply As ServerModelListReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventModelListByContactIDAsync(ContactID)
		'Populate the list
		Await Me.LoadListAsync(ServerReply, ClearList)
		If (Me.IsDependancyViewModel = False) Then
			'Lookup the missing Lookups.
			Dim DataPointEventViewModelCollection As DataPointEventViewModelCollection = Me
			DataPointEventViewModelCollection.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
		Return ServerReply
	End Function
	''' <summary>
	''' Same flow as GetItemsByContactIDAsync, keyed by data point.
	''' </summary>
	Public Async Function GetItemsByDataPointAsync(DataPoint As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
		Dim DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
		'Get the data:
		Dim ServerReply As ServerModelListReplyContext(Of DataPointEventModel) = Await DataPointEventProxy.GetDataPointEventModelListByDataPointAsync(DataPoint)
		'Populate the list
		Await Me.LoadListAsync(ServerReply, ClearList)
		If (Me.IsDependancyViewModel = False) Then
			'Lookup the missing Lookups.
			Dim DataPointEventViewModelCollection As DataPointEventViewModelCollection = Me
			DataPointEventViewModelCollection.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' A failed reply changes nothing: the list is neither cleared nor announced. Items use the
	''' constructor form that takes only the owner, the flag and the full model.
	''' </summary>
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DataPointEventModel), Optional ByVal ClearList As Boolean = True) As Task
		If (ServerReply.Success) Then
			If (ClearList) Then
				Me.VmList.Clear()
			End If

			For Each DataPointEventModel In ServerReply.ModelList
				Dim DataPointEventViewModel As New DataPointEventViewModel(Me, True, DataPointEventModel)
				Await DataPointEventViewModel.InitialiseDataloadAsync()
			Next

			Me.RaisePropertyChanged("VmList")
			Me.RaisePropertyChanged("VmFilteredList")
		End If
	End Function

	''' <summary>
	''' Merges models supplied by a parent. An existing view model with the same DataPointEvent key
	''' gets its ItemModel replaced; otherwise a new one is built. Either way it is reinitialised
	''' and its linked tables are fetched, one item at a time. No list change is raised here.
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of DataPointEventModel)) As Task
		For Each DataPointEventModel In ItemList
			'For all linked to list we need to see if we have any existing lookups.
			Dim DataPointEventViewModel As DataPointEventViewModel = (From Item In Me.VmList Where Item.DataPointEvent = DataPointEventModel.DataPointEvent).FirstOrDefault
			If (DataPointEventViewModel Is Nothing) Then
				DataPointEventViewModel = New DataPointEventViewModel(Me, True, DataPointEventModel)
			Else
				'Otherwise we just refresh the lookup item model.
				DataPointEventViewModel.ItemModel = DataPointEventModel
			End If
			Await DataPointEventViewModel.InitialiseDataloadAsync()
			Await DataPointEventViewModel.GetLinkedTablesAsync()
		Next
	End Function

	''' <summary>
	''' Saves the collection in stages and returns the first failing reply. Every later stage is
	''' then skipped, including AcceptAllChanges, so change flags stay set. ObjectStateAction
	''' decides, through IsUpdateRequired, which items count as needing an update. When nothing
	''' needs sending, only the process hooks at the start and end have work to do.
	''' </summary>
	Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
		Dim ServerReply As New ServerReplyContext
		Dim DataPointEventProxy As New DataPointEventProxy(Me.UseMaster)
		Dim ItemList As List(Of DataPointEventModel) = New List(Of DataPointEventModel)
		Dim DeleteList As List(Of Guid) = New List(Of Guid)

		'First we call the before update (code) method on all view models.
		For Each DataPointEventViewModel In Me.VmList
			' Every item, changed or not, gets this process hook before anything is sent, and a
			' single failure aborts the whole save.
			ServerReply = Await DataPointEventViewModel.BeforeUpdateProcessUserCodeAsync()
			If ServerReply.Success = False Then
				Return ServerReply
			End If
		Next

		'Call all before update methods (code)
		'Now we give each record the chance to complete a "before update" call.
		For Each DataPointEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			' This second hook runs only for the items that will be sent.
			ServerReply = Await DataPointEventViewModel.BeforeUpdateUserCodeAsync()
			If ServerReply.Success = False Then
				Return ServerReply
			End If
		Next

		'Create the ModelList from the ModelList
		Dim ItemModelList As List(Of DataPointEventModel) = (From Item In Me.VmList Where Item.ItemModelBase Is Nothing = False AndAlso Item.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select Item.ItemModel).ToList

		'Call the update (async) method on the ModelList
		If (ItemModelList.Count > 0) Then
			ServerReply = Await DataPointEventProxy.UpdateDataPointEventModelListAsync(ItemModelList)
			If (ServerReply.Success = False) Then
				Return ServerReply
			End If

			If (ServerReply.Success) Then
				'Lookup the Lookup ItemModel if required.
				For Each DataPointEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModified)
					Dim LKDataPointEventServerReply As ServerLKModelReplyContext(Of LKDataPointEventModel) = Await DataPointEventProxy.DataPointEventLookupItemAsync(DataPointEventViewModel.DataPointEvent)
					If LKDataPointEventServerReply.Success = True AndAlso DataPointEventViewModel.LKDataPointEventViewModel Is Nothing = False AndAlso LKDataPointEventServerReply.Model Is Nothing = False Then
						DataPointEventViewModel.LKDataPointEventViewModel.LKDataPointEventModel = LKDataPointEventServerReply.Model
					End If
				Next
			End If

			'Add the Update & Delete lists (before it's too late!).
			For Each DataPointEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				' Sync lists are built only for items whose lookup view model has ModifyProperties
				' set. The added, modified and deleted flags can still be read here because
				' AcceptAllChanges runs only at the end. Added or modified items get a fresh model
				' copying six fields from the view model; deleted ones contribute only their key.
				If (DataPointEventViewModel.LKDataPointEventViewModel Is Nothing = False AndAlso DataPointEventViewModel.LKDataPointEventViewModel.ModifyProperties) Then
					If (DataPointEventViewModel.ItemModel.IsAddedOrModified) Then
						'Create the ModelList from the ModelList
						Dim ItemModel As New DataPointEventModel() With {
							.DataPointEvent = DataPointEventViewModel.DataPointEvent,
							.DataPoint = DataPointEventViewModel.DataPoint,
							.DateTime = DataPointEventViewModel.DateTime,
							.ContactID = DataPointEventViewModel.ContactID,
							.DataValue = DataPointEventViewModel.DataValue,
							.DataXML = DataPointEventViewModel.DataXML
						}
						'Add the item model to the list.
						ItemList.Add(ItemModel)
					ElseIf (DataPointEventViewModel.ItemModelBase.IsDeleted) Then
						DeleteList.Add(DataPointEventViewModel.DataPointEvent)
					End If
				End If
			Next

			If (ItemList.Count > 0) Then
				' The sync update is sent before the sync delete, and each is skipped when its
				' list is empty.
				ServerReply = Await DataPointEventProxy.UpdateDataPointEventListToSyncAsync(True, ItemList)
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			End If

			If (DeleteList.Count > 0) Then
				'Delete the DeleteList from the database and all tables linked to.
				ServerReply = Await DataPointEventProxy.DeleteDataPointEventListToSyncAsync(True, DeleteList)
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			End If

			'Finally we call the update (user code) method on all view models.
			For Each DataPointEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
				ServerReply = Await DataPointEventViewModel.AfterUpdateUserCodeAsync()
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			Next
			' One progress step is added per collection that sent at least one model; it is the
			' counterpart of the stage that IncrementUpdateStages adds.
			If (Me.RootViewModel Is Nothing = False) Then
				Me.RootViewModel.UpdateProgress += 1
			End If
		End If

		' This final process hook runs for every item even when nothing was sent. On failure the
		' failing item's Modified flag is cleared before returning, and no changes are accepted.
		For Each DataPointEventViewModel In Me.VmList
			ServerReply = Await DataPointEventViewModel.AfterUpdateProcessUserCodeAsync()
			If ServerReply.Success = False Then
				DataPointEventViewModel.Modified = False
				Return ServerReply
			End If
		Next

		'Only if successful will we update to the current database.current changes, which will effectively reset change flags (including deletes and adds).
		For Each DataPointEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			DataPointEventViewModel.ItemModel.AcceptAllChanges()
			If (DataPointEventViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted) Then
				Me.VmList.Remove(DataPointEventViewModel)
			End If
		Next

		' Returns the last reply assigned; with an empty VmList that is the ServerReplyContext
		' created at the start.
		Return ServerReply
	End Function


	''' <summary>
	''' This collection has no lookups to load, so it reports True at once, and callers store that
	''' in LookupsLoaded.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		Return Await Task.FromResult(True)
	End Function


End Class
