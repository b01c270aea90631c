' A collection view model for audition-genre records. It fetches them through AuditionGenreProxy
' in several ways: by id, by page, by audition, by genre, or as lookup rows, and wraps each one in
' an AuditionGenreViewModel. It saves all pending changes back in one batch. The genre lookup list
' is either loaded and held locally or, when the collection is a dependency, read from the parent
' view model by property name. Saving runs hooks, the batch update, lookup refresh, sync lists and
' change acceptance in a fixed order, and any failed step ends the save at once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class AuditionGenreViewModelCollection
	Inherits ListBaseViewModelCollection(Of AuditionGenreViewModel)

	''' <summary>
	''' InitialiseViewModel runs last, so it already sees the root, the parent and the dependency
	''' flag.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		MyBase.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

	''' <summary>
	''' A label set by the user through UserGetLabelDsc takes priority. Otherwise the language
	''' string is used, with the given English text as its default. The other two label properties
	''' follow the same pattern.
	''' </summary>
	Public ReadOnly Property Audition_ColLabel As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Audition", label) Then
				label = XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property AuditionGenre_ColLabel As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("AuditionGenre", label) Then
				label = XperiosLanguage.GetLanguageString("AuditionGenre", "Audition Genre")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Genre_ColLabel As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Genre", label) Then
				label = XperiosLanguage.GetLanguageString("Genre", "Genre")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Adds exactly one to the root's UpdateStages when at least one item has an added, modified or
	''' deleted model, however many there are. For example, three changed items still add 1. Items
	''' without a model are ignored, and nothing happens when there is no root.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If (Me.RootViewModel IsNot Nothing)
			If ((From x In Me.VmList
				Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0)
				Me.RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	''' <summary>
	''' For a dependency collection the getter reads the parent's "GenreLK" and ignores the local
	''' field. The setter always writes the local field, so a value set here is only returned when
	''' the collection stands alone.
	''' </summary>
	Public Property GenreLK As List(Of LKGenreViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
			Else
				Return Me.m_GenreLK
			End If
		End Get
		Set(value As List(Of LKGenreViewModel))
			Me.m_GenreLK = value
		End Set
	End Property
	Private m_GenreLK As List(Of LKGenreViewModel)

	''' <summary>
	''' A standalone collection filters GenreLK through FilterLookup on the "Genre" column, while a
	''' dependency collection takes the parent's already filtered list.
	''' </summary>
	Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
			Else
				Return Me.FilterLookup(Of LKGenreViewModel)("Genre", Me.GenreLK)
			End If
		End Get
	End Property

	''' <summary>
	''' With ClearList False, rows whose AuditionGenre id is already in VmList are skipped, so
	''' repeated calls do not add the same item twice. A failed lookup returns its reply after the
	''' list may already have been cleared. On success an empty ServerReplyContext is returned.
	''' </summary>
	Public Async Function GetLookupByGenreAsync(Genre As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear
		End If

		Using Data As New AuditionGenreProxy(Me.UseMaster, False)
			Dim LookupReply = Await Data.AuditionGenreLookupByGenreAsync(Genre)
			If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext
			For Each Model In LookupReply.ModelList
				If ClearList = False AndAlso (From x In Me.VmList Where x.AuditionGenre = Model.AuditionGenre).Any Then
					Continue For
				End If

				Await (New AuditionGenreViewModel(Me, True, Nothing, New LKAuditionGenreViewModel With {.LKAuditionGenreModel = Model}, False)).InitialiseDataloadAsync
			Next
		End Using
		Return New ServerReplyContext
	End Function

	''' <summary>
	''' The list is cleared only after a successful, non-null fetch, so a failed or missing id
	''' leaves the current items in place. The model reply itself is returned to the caller.
	''' </summary>
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
		Dim Data As New AuditionGenreProxy(Me.UseMaster, False)
		Dim ModelReply = Await Data.GetAuditionGenreModelAsync(ID)
		If Not ModelReply.Success OrElse ModelReply.Model Is Nothing Then Return ModelReply
		Me.VmList.Clear
		Await (New AuditionGenreViewModel(Me, True, ModelReply.Model, Nothing, False)).InitialiseDataloadAsync
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If
		Me.RaisePropertyChanged("VmList")
		Me.RaisePropertyChanged("VmFilteredList")
		Return ModelReply
	End Function

	''' <summary>
	''' Offset = 0 replaces the list and later pages append to it. For example, Offset 0 and Take 50
	''' reloads the list, then Offset 50 and Take 50 adds the next 50. Archived rows are included
	''' according to XperiosViewModel.IncludeArchive.
	''' </summary>
	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim CollectionReply As ServerModelListReplyContext(Of AuditionGenreModel)
		Using Data As New AuditionGenreProxy(Me.UseMaster, False)
			CollectionReply = Await Data.GetAuditionGenreModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			Await Me.LoadListAsync(CollectionReply, Offset = 0)
			Return CollectionReply.ToServerReplyContext
		End Using
	End Function

	''' <summary>
	''' ClearList defaults to False here, so results are appended to the items already loaded. The
	''' full reply, including its model list, is returned. Lookups are loaded only for a standalone
	''' collection.
	''' </summary>
	Public Async Function GetItemsByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		Dim CollectionReply As ServerModelListReplyContext(Of AuditionGenreModel)
		Dim Data As New AuditionGenreProxy(Me.UseMaster, False)
		CollectionReply = Await Data.GetAuditionGenreModelListByAuditionAsync(Audition)
		Await Me.LoadListAsync(CollectionReply, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If
		Return CollectionReply
	End Function

	Public Async Function GetItemsByGenreAsync(Genre As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		Dim CollectionReply As ServerModelListReplyContext(Of AuditionGenreModel)
		Dim Data As New AuditionGenreProxy(Me.UseMaster, False)
		CollectionReply = Await Data.GetAuditionGenreModelListByGenreAsync(Genre)
		Await Me.LoadListAsync(CollectionReply, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync
		End If
		Return CollectionReply
	End Function

	''' <summary>
	''' A failed reply returns before clearing, which keeps the existing items. Appended models are
	''' not checked against items already present.
	''' </summary>
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionGenreModel), Optional ClearList As Boolean = True) As Task
		If Not ServerReply.Success Then Return
		If ClearList Then
			Me.VmList.Clear
		End If
		For Each Model In ServerReply.ModelList
			Await (New AuditionGenreViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync
		Next
		Me.RaisePropertyChanged("VmList")
		Me.RaisePropertyChanged("VmFilteredList")
	End Function

	''' <summary>
	''' Items are matched on the AuditionGenre key. A match gets the incoming model in place of its
	''' own, and a key with no match gets a new view model. Each one is then initialised and its
	''' linked tables are loaded. Items in VmList that are absent from ItemList are left as they
	''' are.
	''' </summary>
	Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionGenreModel)) As Task
		For Each item In ItemList
			Dim LoadViewModel As AuditionGenreViewModel = (From x In Me.VmList
				Where x.AuditionGenre = item.AuditionGenre).FirstOrDefault
			If LoadViewModel Is Nothing Then
				LoadViewModel = New AuditionGenreViewModel(Me, True, item, Nothing, False)
			Else
				LoadViewModel.ItemModel = item
			End If
			Await LoadViewModel.InitialiseDataloadAsync
			Await LoadViewModel.GetLinkedTablesAsync
		Next
	End Function

	''' <summary>
	''' Each hook or server call that fails returns its reply immediately, and the later steps of
	''' the save do not run.
	''' </summary>
	Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
		Dim ServerReply As New ServerReplyContext
		Dim Data As New AuditionGenreProxy(Me.UseMaster, False)

		Dim UpdateListToSync As New List(Of AuditionGenreModel)
		Dim DeleteListToSync As New List(Of Guid)
		' The process hook runs for every item, including unchanged ones, before any item is
		' checked for pending changes.
		For Each ViewModel In Me.VmList
			ServerReply = Await ViewModel.BeforeUpdateProcessUserCodeAsync
			If Not ServerReply.Success Then Return ServerReply
		Next

		For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			ServerReply = Await ViewModel.BeforeUpdateUserCodeAsync
			If Not ServerReply.Success Then Return ServerReply
		Next

		' Only models whose IsUpdateRequired(ObjectStateAction) is true are sent in the batch. If
		' there are none, the whole server section is skipped and only the process hooks and
		' change acceptance follow.
		Dim ModelUpdateList = (From ModelUpdateViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			Select ModelUpdateViewModel.ItemModel).ToList
		If ModelUpdateList.Count > 0 Then
			ServerReply = Await Data.UpdateAuditionGenreModelListAsync(ModelUpdateList)
			If Not ServerReply.Success Then Return ServerReply
			If ServerReply.Success Then
				'Process Relationship Tables required for Sync
				For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso (x.ItemModelBase.WasAddedOrModified))
					Dim LKReply = Await Data.AuditionGenreLookupItemAsync(ViewModel.AuditionGenre)
					If LKReply.Success AndAlso Not ViewModel.LKAuditionGenreViewModel Is Nothing AndAlso Not LKReply.Model Is Nothing Then
						ViewModel.LKAuditionGenreViewModel.LKAuditionGenreModel = LKReply.Model
					End If
				Next
			Else
				Return ServerReply
			End If

			' Only items whose lookup view model has ModifyProperties set join the sync lists. An
			' added or modified item contributes a new model carrying just its three key fields,
			' and a deleted item contributes only its id.
			For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
				If ViewModel.LKAuditionGenreViewModel Is Nothing OrElse Not ViewModel.LKAuditionGenreViewModel.ModifyProperties Then Continue For
				If CType(ViewModel.ItemModel, BaseModel).IsAddedOrModified Then
					Dim NewModel As New AuditionGenreModel
					NewModel.AuditionGenre = ViewModel.AuditionGenre
					NewModel.Audition = ViewModel.Audition
					NewModel.Genre = ViewModel.Genre
					UpdateListToSync.Add(NewModel)
				ElseIf ViewModel.ItemModelBase.IsDeleted
					DeleteListToSync.Add(ViewModel.AuditionGenre)
				End If
			Next
			If UpdateListToSync.Count > 0 Then
				ServerReply = Await Data.UpdateAuditionGenreListToSyncAsync(True, UpdateListToSync)
				If Not ServerReply.Success Then Return ServerReply
			End If
			If DeleteListToSync.Count > 0 Then
				ServerReply = Await Data.DeleteAuditionGenreListToSyncAsync(True, DeleteListToSync)
				If Not ServerReply.Success Then Return ServerReply
			End If

			For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso (x.ItemModelBase.WasAddedOrModifiedOrDeleted))
				ServerReply = Await ViewModel.AfterUpdateUserCodeAsync
				If Not ServerReply.Success Then Return ServerReply
			Next
			' UpdateProgress rises once per save that sent a batch, not once per item.
			If Me.RootViewModel IsNot Nothing Then
				Me.RootViewModel.UpdateProgress += 1
			End If
		End If
		'Process Member userCode 
		For Each ViewModel In Me.VmList
			ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync
			If Not ServerReply.Success Then
				ViewModel.Modified = False
				Return ServerReply
			End If
		Next

		' ToList takes a snapshot because deleted items are removed from VmList inside this loop,
		' and removing from the collection while enumerating it directly would throw.
		For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			CType(item.ItemModel, BaseModel).AcceptAllChanges
			If CType(item.ItemModel, BaseModel).ObjectState = ObjectStateEnum.Deleted Then
				Me.VmList.Remove(item)
			End If
		Next

		' When VmList is empty, the initial empty ServerReplyContext is returned.
		Return ServerReply
	End Function

	''' <summary>
	''' The lookups load once, while LookupsLoaded is false. A dependency collection only sets the
	''' flag, because its lists come from the parent. A failed genre fetch leaves an empty list
	''' instead of Nothing and still sets the flag, so it is not retried, and the function returns
	''' True either way.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		If Not Me.LookupsLoaded Then
			Dim Reply As ServerLKModelListReplyContext(Of LKGenreModel)
			If Not Me.IsDependancyViewModel Then
				Dim Data As New GenreProxy(Me.UseMaster, False)
				Reply = Await Data.GenreLookupAsync("")
				Dim LKModelList = New List(Of LKGenreViewModel)
				If Reply.Success Then
					For Each LKModel In Reply.ModelList
						LKModelList.Add(New LKGenreViewModel With {.LKGenreModel = LKModel})
					Next
					Me.GenreLK = LKModelList
				Else
					Me.GenreLK = New List(Of LKGenreViewModel)
				End If
				Me.RaisePropertyChanged("AvailableGenreLK")
				Me.RaisePropertyChanged("Genre_DisplayName")
			End If
			Me.LookupsLoaded = True
		End If
		Return True
	End Function

	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionGenreViewModel))
		Dim Reply As New ServerObjectReplyContext(Of AuditionGenreViewModel)
		Using Data As New AuditionGenreProxy(Me.UseMaster, False)
			Dim LKReply = Await Data.AuditionGenreLookupItemAsync(ID)
			' The proxy's error context is copied into the typed reply, and no view model is
			' created.
			If Not LKReply.Success Then
				Reply.SetError(LKReply.ErrorContext, "")
				Return Reply
			End If
			Dim NewViewModel As New AuditionGenreViewModel(Me, True, Nothing, New LKAuditionGenreViewModel With {.LKAuditionGenreModel = LKReply.Model}, False)
			Await NewViewModel.InitialiseDataloadAsync
			Reply.ReplyObject = NewViewModel
			' The new item becomes the collection's current item.
			Await Me.SetCurrentListItemAsync(NewViewModel)
		End Using
		Return Reply
	End Function

	''' <summary>
	''' Unlike the by-audition and by-genre lookups, this method does not skip duplicate ids when
	''' appending. It refreshes the collection and selects the current item afterwards.
	''' </summary>
	Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			Me.VmList.Clear
		End If
		Using Data As New AuditionGenreProxy(Me.UseMaster, False)
			Dim LookupReply = Await Data.AuditionGenreLookupAsync(Predicate)
			If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext
			For Each Model In LookupReply.ModelList
				Await (New AuditionGenreViewModel(Me, True, Nothing, New LKAuditionGenreViewModel With {.LKAuditionGenreModel = Model}, False)).InitialiseDataloadAsync
			Next
		End Using
		Me.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentItem)
		Return New ServerReplyContext
	End Function

	''' <summary>
	''' Follows the same skip-existing rule as GetLookupByGenreAsync, keyed by audition instead of
	''' genre.
	''' </summary>
	Public Async Function GetLookupByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear
		End If

		Using Data As New AuditionGenreProxy(Me.UseMaster, False)
			Dim LookupReply = Await Data.AuditionGenreLookupByAuditionAsync(Audition)
			If Not LookupReply.Success Then Return LookupReply.ToServerReplyContext
			For Each Model In LookupReply.ModelList
				If ClearList = False AndAlso (From x In Me.VmList Where x.AuditionGenre = Model.AuditionGenre).Any Then
					Continue For
				End If

				Await (New AuditionGenreViewModel(Me, True, Nothing, New LKAuditionGenreViewModel With {.LKAuditionGenreModel = Model}, False)).InitialiseDataloadAsync
			Next
		End Using
		Return New ServerReplyContext
	End Function
End Class
