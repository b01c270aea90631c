' Wraps audition items in AuditionItemViewModel entries held in VmList, loading them through
' AuditionItemProxy either as full models or as lookup models, and writes changed items back to
' the server. Each loader builds view models with this collection as their owner and then awaits
' InitialiseDataloadAsync on each one. Column labels first try a user-defined label and otherwise
' fall back to a language string. UpdateListAsync runs a fixed order of user-code hooks, server
' writes and change acceptance. It also reports progress through the UpdateStages and
' UpdateProgress counters on RootViewModel, which it shares with other view models.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class AuditionItemViewModelCollection
	Inherits ListBaseViewModelCollection(Of AuditionItemViewModel)






	''' <summary>
	''' InitialiseViewModel is called last, so it runs with the root, the parent and both flags
	''' already set. IsDependancyViewModel defaults to True, and while it is True the item loaders
	''' skip LoadLookupsAsync.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)

		Me.ParentViewModel = ParentViewModel


		Me.IsDependancyViewModel = IsDependancyViewModel

		Me.ComplexViewModel = False
		Me.InitialiseViewModel()

	End Sub

	''' <summary>
	''' Each _ColLabel property follows the same pattern. UserGetLabelDsc fills ColLabel by
	''' reference and returns True when a user label exists for the key. Otherwise the language
	''' string for the same key is used, with the English text as its default.
	''' </summary>
	Public ReadOnly Property Archive_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("Archive", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property Audition_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("Audition", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property AuditionItem_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("AuditionItem", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
			End If
			Return ColLabel
		End Get
	End Property
	''' <summary>
	''' The fallback text is "Audition Item", the same as AuditionItem_ColLabel, so the two columns
	''' show the same heading unless a user or language label tells them apart.
	''' </summary>
	Public ReadOnly Property AuditionItemDsc_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("AuditionItemDsc", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("AuditionItemDsc", "Audition Item")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property AuditionItemInstructions_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("AuditionItemInstructions", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("AuditionItemInstructions", "Audition Item Instructions")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property Mandatory_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("Mandatory", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property Position_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("Position", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("Position", "Position")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestExam_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestExam", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestExam", "Request Exam")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestGenre_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestGenre", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestGenre", "Request Genre")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestLearningAt_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestLearningAt", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestLearningAt", "Request Learning At")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestLearningAtMandatory_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestLearningAtMandatory", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestLearningAtMandatory", "Request Learning At Mandatory")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestSubject_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestSubject", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestSubjectLearningDuration_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestSubjectLearningDuration", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestSubjectLearningDuration", "Request Subject Learning Duration")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestTeacherName_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestTeacherName", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestTeacherName", "Request Teacher Name")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestTeacherNameMandatory_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestTeacherNameMandatory", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestTeacherNameMandatory", "Request Teacher Name Mandatory")
			End If
			Return ColLabel
		End Get
	End Property
	Public ReadOnly Property RequestTimeSlot_ColLabel As String
		Get
			Dim ColLabel As String = ""
			If Me.UserGetLabelDsc("RequestTimeSlot", ColLabel) = False Then
				ColLabel = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
			End If
			Return ColLabel
		End Get
	End Property

	''' <summary>
	''' Adds at most one stage for the whole collection, however many items changed. Count() is
	''' converted to Boolean, so with 3 changed items the count is 3, which is True, and
	''' UpdateStages goes up by 1. With 0 changed items nothing is added. Items without an
	''' ItemModelBase are ignored.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If Not (Me.RootViewModel Is Nothing) Then
			If Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() Then
				Me.RootViewModel.UpdateStages = Me.RootViewModel.UpdateStages + 1
			End If
		End If
	End Sub

	''' <summary>
	''' Items with no ItemModel stay in the list; these are the view models built only from a lookup
	''' model. Deleted items are hidden. OrderBy is stable, so items with equal Position keep their
	''' VmList order.
	''' </summary>
	Public Overrides Function GetFilteredList() As IEnumerable(Of AuditionItemViewModel)
		Return Me.VmList _
				.Where(Function(x) x.ItemModel Is Nothing OrElse x.ItemModel.IsDeleted() = False) _
				.OrderBy(Function(x) x.Position)
	End Function
	''' <summary>
	''' If the lookup fails, the reply carries the error and no object, and the list and current
	''' item stay unchanged. If it succeeds, the new view model has no ItemModel, only the lookup
	''' wrapper, and it becomes the current list item.
	''' </summary>
	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionItemViewModel))
		Dim Reply As New ServerObjectReplyContext(Of AuditionItemViewModel)
		Using DataProxy As New AuditionItemProxy(Me.UseMaster)
			Dim LookupItemReply = Await DataProxy.AuditionItemLookupItemAsync(ID)
			If (LookupItemReply.Success = False) Then
				Reply.SetError(LookupItemReply.ErrorContext, "")
				Return Reply
			End If

			Dim AuditionItemVM As New AuditionItemViewModel(Me, True, Nothing, New LKAuditionItemViewModel() With {.LKAuditionItemModel = LookupItemReply.Model})
			Await AuditionItemVM.InitialiseDataloadAsync()

			Reply.ReplyObject = AuditionItemVM
			Await Me.SetCurrentListItemAsync(AuditionItemVM)


		End Using
		Return Reply
	End Function
	''' <summary>
	''' The list is cleared before the fetch. So when ClearList is True and the server call fails,
	''' the collection is left empty and the failed reply is returned. The view models are not added
	''' here explicitly; each one gets this collection as its owner. RefreshCollectionList runs only
	''' on success.
	''' </summary>
	Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			Me.VmList.Clear()
		End If
		Using DataProxy As New AuditionItemProxy(Me.UseMaster)
			Dim ListReply = Await DataProxy.AuditionItemLookupAsync(Predicate)
			If (ListReply.Success = False) Then
				Return ListReply.ToServerReplyContext
			End If

			For Each iModel In ListReply.ModelList
				Await (New AuditionItemViewModel(Me, True, Nothing, New LKAuditionItemViewModel() With {.LKAuditionItemModel = iModel})).InitialiseDataloadAsync()
			Next


		End Using
		Me.RefreshCollectionList()
		Return New ServerReplyContext()
	End Function

	''' <summary>
	''' When ClearList is False, any entry whose AuditionItem key is already in VmList is skipped,
	''' so repeated calls do not duplicate entries. When ClearList is True the list starts empty and
	''' no key check is made. Unlike GetLookupListAsync, this method does not call
	''' RefreshCollectionList.
	''' </summary>
	Public Async Function GetLookupByAuditionAsync(ByVal Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			Me.VmList.Clear()
		End If
		Using DataProxy As New AuditionItemProxy(Me.UseMaster)
			Dim ListReply = Await DataProxy.AuditionItemLookupByAuditionAsync(Audition)
			If (ListReply.Success = False) Then
				Return ListReply.ToServerReplyContext
			End If

			For Each iModel In ListReply.ModelList
				If ClearList = False AndAlso Me.VmList.Any(Function(x) x.AuditionItem = iModel.AuditionItem) Then
					Continue For
				End If
				Await (New AuditionItemViewModel(Me, True, Nothing, New LKAuditionItemViewModel() With {.LKAuditionItemModel = iModel})).InitialiseDataloadAsync()
			Next


		End Using
		Return New ServerReplyContext()
	End Function


	''' <summary>
	''' A failed reply or a missing model leaves VmList untouched. On success the list is replaced
	''' by that single item. In both cases the proxy reply itself is returned.
	''' </summary>
	Public Overloads Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

		Dim ReturnSet As ServerModelReplyContext(Of AuditionItemModel)
		ReturnSet = Await New AuditionItemProxy(Me.UseMaster).GetAuditionItemModelAsync(ID)

		If (Not ReturnSet.Success OrElse ReturnSet.Model Is Nothing) Then

		Else
			Me.VmList.Clear()
			Await (New AuditionItemViewModel(Me, True, ReturnSet.Model)).InitialiseDataloadAsync()
			If (Me.IsDependancyViewModel = False) Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Me.RaisePropertyChanged("VmList")
			Me.RaisePropertyChanged("VmFilteredList")
		End If
		Return ReturnSet

	End Function
	''' <summary>
	''' Paging: Offset 0 clears the list before loading, and any other offset appends. For example,
	''' (0, 50) replaces the list with the first page and (50, 50) adds the next page. Whether
	''' archived rows are included depends on the shared XperiosViewModel.IncludeArchive flag.
	''' </summary>
	Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
		Dim r As ServerModelListReplyContext(Of AuditionItemModel)
		Using DataProxy As New AuditionItemProxy(Me.UseMaster)
			r = Await DataProxy.GetAuditionItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			Await Me.LoadListAsync(r, (Offset = 0))
			Return r.ToServerReplyContext
		End Using
	End Function

	''' <summary>
	''' ClearList defaults to False, so by default the results are appended. LoadListAsync makes no
	''' key check, so calling this twice for the same audition gives duplicate entries.
	''' </summary>
	Public Async Function GetItemsByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
		Dim ModelListReply As ServerModelListReplyContext(Of AuditionItemModel)

		ModelListReply = Await New AuditionItemProxy(Me.UseMaster).GetAuditionItemModelListByAuditionAsync(Audition)
		Await Me.LoadListAsync(ModelListReply, ClearList)


		If (Me.IsDependancyViewModel = False) Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If
		Return ModelListReply
	End Function

	''' <summary>
	''' A failed reply returns before the clear, so the existing items survive. Property-change
	''' events for VmList and VmFilteredList are raised only after every item has finished
	''' InitialiseDataloadAsync.
	''' </summary>
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of AuditionItemModel), Optional ClearList As Boolean = True) As Task
		If (ServerReply.Success = False) Then
			Return
		End If

		If ClearList Then
			Me.VmList.Clear()
		End If

		For Each iModel In ServerReply.ModelList
			Await (New AuditionItemViewModel(Me, True, CType(iModel, AuditionItemModel))).InitialiseDataloadAsync()
		Next

		Me.RaisePropertyChanged("VmList")
		Me.RaisePropertyChanged("VmFilteredList")
	End Function
	''' <summary>
	''' Merges by AuditionItem key. An existing view model gets the incoming model swapped in, and
	''' otherwise a new one is created. Each view model then reloads and fetches its linked tables.
	''' Entries already in VmList that are missing from ItemList are left in place, and no
	''' property-change events are raised.
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of AuditionItemModel)) As Task
		For Each iModel In ItemList
			Dim iViewModel As AuditionItemViewModel = Me.VmList.Where(Function(x) x.AuditionItem = iModel.AuditionItem).FirstOrDefault()
			If (iViewModel Is Nothing) Then
				iViewModel = New AuditionItemViewModel(Me, True, iModel)
			Else
				iViewModel.ItemModel = iModel
			End If
			Await iViewModel.InitialiseDataloadAsync()
			Await iViewModel.GetLinkedTablesAsync()
		Next

	End Function
	''' <summary>
	''' Save order: BeforeUpdateProcessUserCodeAsync runs on every item, then
	''' BeforeUpdateUserCodeAsync runs on the items that need an update. Next come the bulk update,
	''' the lookup refresh, the sync inserts and deletes, AfterUpdateUserCodeAsync, and finally
	''' AfterUpdateProcessUserCodeAsync on every item. A failure at any step returns that reply at
	''' once. AcceptAllChanges runs only at the very end, so after an early return the changed
	''' states remain for a later call.
	''' </summary>
	Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateOrInsert) As Task(Of ServerReplyContext)
		Dim ReturnSet As New ServerReplyContext
		Dim DataProxy As New AuditionItemProxy(Me.UseMaster)
		Dim NewModelList As New List(Of AuditionItemModel)
		Dim DelModelList As New List(Of Guid)
		For Each i In Me.VmList
			ReturnSet = Await i.BeforeUpdateProcessUserCodeAsync
			If (ReturnSet.Success = False) Then
				Return ReturnSet
			End If
		Next
		' This check uses the same IsUpdateRequired(ObjectStateAction) filter that decides which
		' models are sent, so the hooks run exactly for the items being saved.
		For Each i In Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			ReturnSet = Await i.BeforeUpdateUserCodeAsync
			If (ReturnSet.Success = False) Then
				Return ReturnSet
			End If
		Next

		Dim ItemModelList As List(Of AuditionItemModel) = Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(AuditionItemViewModel) AuditionItemViewModel.ItemModel).ToList()

		' If no item needs an update, every server write and the UpdateProgress step are skipped.
		' The final hooks and change acceptance still run.
		If (ItemModelList.Count > 0) Then
			ReturnSet = Await DataProxy.UpdateAuditionItemModelListAsync(ItemModelList)
			If (ReturnSet.Success = False) Then
				Return ReturnSet
			End If
			If (ReturnSet.Success) Then
				For Each iViewModel In Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.WasAddedOrModified())
					' Re-reads each saved item by its AuditionItem key so the lookup wrapper shows
					' the stored values. If the read fails, or the wrapper or model is missing,
					' the old lookup model is quietly kept.
					Dim ItemReply = Await DataProxy.AuditionItemLookupItemAsync(iViewModel.AuditionItem)
					If (ItemReply.Success AndAlso Not (iViewModel.LKAuditionItemViewModel Is Nothing) AndAlso Not (ItemReply.Model Is Nothing)) Then
						iViewModel.LKAuditionItemViewModel.LKAuditionItemModel = ItemReply.Model
					End If
				Next
			Else
				Return ReturnSet
			End If
			For Each iViewModel In Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				' Only items whose lookup wrapper has ModifyProperties set are passed to the sync
				' calls.
				If Not (iViewModel.LKAuditionItemViewModel Is Nothing) AndAlso iViewModel.LKAuditionItemViewModel.ModifyProperties Then
					If (iViewModel.ItemModel.IsAddedOrModified) Then
						' The sync copy is built from the view model's properties rather than from
						' ItemModel, so it holds whatever values the view model currently exposes.
						Dim NewModel As New AuditionItemModel
						NewModel.AuditionItem = iViewModel.AuditionItem
						NewModel.AuditionItemDsc = iViewModel.AuditionItemDsc
						NewModel.Audition = iViewModel.Audition
						NewModel.Position = iViewModel.Position
						NewModel.AuditionItemInstructions = iViewModel.AuditionItemInstructions
						NewModel.Mandatory = iViewModel.Mandatory
						NewModel.RequestGenre = iViewModel.RequestGenre
						NewModel.RequestSubject = iViewModel.RequestSubject
						NewModel.RequestSubjectLearningDuration = iViewModel.RequestSubjectLearningDuration
						NewModel.RequestExam = iViewModel.RequestExam
						NewModel.RequestLearningAt = iViewModel.RequestLearningAt
						NewModel.RequestLearningAtMandatory = iViewModel.RequestLearningAtMandatory
						NewModel.RequestTeacherName = iViewModel.RequestTeacherName
						NewModel.RequestTeacherNameMandatory = iViewModel.RequestTeacherNameMandatory
						NewModel.RequestTimeSlot = iViewModel.RequestTimeSlot
						NewModel.Archive = iViewModel.Archive
						NewModelList.Add(NewModel)
					ElseIf (iViewModel.ItemModelBase.IsDeleted) Then
						DelModelList.Add(iViewModel.AuditionItem)
					End If
				End If
			Next
			If (NewModelList.Count > 0) Then
				ReturnSet = Await DataProxy.UpdateAuditionItemListToSyncAsync(True, NewModelList)
				If Not (ReturnSet.Success) Then
					Return ReturnSet
				End If
			End If

			If DelModelList.Count > 0 Then
				ReturnSet = Await DataProxy.DeleteAuditionItemListToSyncAsync(True, DelModelList)
				If Not (ReturnSet.Success) Then
					Return ReturnSet
				End If
			End If
			For Each i In Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
				ReturnSet = Await i.AfterUpdateUserCodeAsync
				If ReturnSet.Success = False Then

					Return ReturnSet
				End If
			Next
			' UpdateProgress goes up once per save that sent models, not once per item.
			If Not (Me.RootViewModel Is Nothing) Then
				Me.RootViewModel.UpdateProgress = Me.RootViewModel.UpdateProgress + 1
			End If
		End If


		' If an after-update hook fails, only that item's Modified flag is cleared before
		' returning, and the items after it are not processed.
		For Each i In Me.VmList
			ReturnSet = Await i.AfterUpdateProcessUserCodeAsync
			If (ReturnSet.Success = False) Then
				i.Modified = False
				Return ReturnSet
			End If
		Next
		' ToList takes a snapshot, so archived items can be removed from VmList inside the loop.
		' The ObjectState is read after AcceptAllChanges, so only items left in the Archive state
		' are removed.
		For Each i In Me.VmList.Where(Function(x) Not (x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
			i.ItemModel.AcceptAllChanges()

			If (i.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Archive) Then
				Me.VmList.Remove(i)
			End If
		Next
		Return ReturnSet
	End Function

	''' <summary>
	''' There are no lookups to load, so this always returns True, and LookupsLoaded becomes True
	''' whenever a non-dependency loader calls it.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		Return Await Task.FromResult(True)

	End Function


End Class
