' Holds the resource-assignment view models that belong to a resource, debtor or other parent
' screen, loads them through ResourceAssignmentProxy and saves their changes back. Lookup loaders
' wrap server lookup models and pass no full model, while the GetItems and GetList loaders build
' view models from full ResourceAssignmentModel records through LoadListAsync. UpdateListAsync
' runs each item's hooks around a batch update and the sync calls, then accepts changes and drops
' deleted rows. IsDependancyViewModel decides whether the pupil lookup is read from the root view
' model or from this collection. The root's current hire activity, or its selected resource tab,
' narrows what the list shows.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class ResourceAssignmentViewModelCollection
	Inherits ListBaseViewModelCollection(Of ResourceAssignmentViewModel)

	Public Sub New(
	  ByVal RootViewModel As IUpdateableViewModel,
	  ByVal ParentViewModel As IUpdateableViewModel,
	  Optional ByVal IsDependancyViewModel As Boolean = True)
		' The root, parent and dependency flag are set before InitialiseViewModel runs, so it sees
		' them. IsDependancyViewModel defaults to True, which makes PupilLK read from the root.
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ComplexViewModel = False
		InitialiseViewModel()
	End Sub

#Region "Column Header Text Properties"


#End Region


	''' <summary>
	''' Each column label takes the user's own label when UserGetLabelDsc returns True. Otherwise it
	''' uses the language string for the same key, with the English text as the fallback. The other
	''' _ColLabel properties below follow the same pattern.
	''' </summary>
	Public ReadOnly Property ContactID_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("ContactID", Label) = False Then
				Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property DateAssigned_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("DateAssigned", Label) = False Then
				Return XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property DateProvided_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("DateProvided", Label) = False Then
				Return XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property DateReturnDue_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("DateReturnDue", Label) = False Then
				Return XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property DateReturned_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("DateReturned", Label) = False Then
				Return XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property HireID_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("HireID", Label) = False Then
				Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property Notes_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("Notes", Label) = False Then
				Return XperiosLanguage.GetLanguageString("Notes", "Notes")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property ResourceAssignment_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("ResourceAssignment", Label) = False Then
				Return XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
			Else
				Return Label
			End If
		End Get
	End Property
	Public ReadOnly Property ResourceID_ColLabel As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("ResourceID", Label) = False Then
				Return XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
			Else
				Return Label
			End If
		End Get
	End Property

	''' <summary>
	''' Adds exactly one stage to the root, however many rows are pending. With three modified rows
	''' UpdateStages goes up by 1, and with none it is left as is. Rows with no ItemModelBase are
	''' not counted.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If RootViewModel IsNot Nothing Then
			If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
				RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	Private m_PupilLK As List(Of LKPupilViewModel)
	''' <summary>
	''' In dependency mode the getter reads the root's shared "PupilLK" value, but the setter always
	''' writes the local field. A value set here is therefore only read back when
	''' IsDependancyViewModel is False.
	''' </summary>
	Public Property PupilLK As List(Of LKPupilViewModel)
		Get
			If IsDependancyViewModel Then
				Return RootViewModel.GetValue(Of List(Of LKPupilViewModel))("PupilLK")
			Else
				Return m_PupilLK
			End If
		End Get
		Set(ByVal value As List(Of LKPupilViewModel))
			m_PupilLK = value
		End Set
	End Property

	''' <summary>
	''' Returns Nothing rather than an empty list until the pupil lookup has been loaded.
	''' </summary>
	Public ReadOnly Property AvailablePupilLK As List(Of LKPupilViewModel)
		Get
			If PupilLK IsNot Nothing Then
				Return FilterLookup("Pupil", PupilLK)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Names the lookups that LoadListLookupsAsync knows how to load.
	''' </summary>
	Public Enum VMResourceAssignmentListLookupEnum
		Pupil
	End Enum

	Public Enum ParentViewTypeEnum
		Resource
		Debtor
		Hirer
	End Enum

	''' <summary>
	''' Any parent that is neither a ResourceViewModel nor a DebtorViewModel reports Hirer, and that
	''' includes a parent of Nothing.
	''' </summary>
	Public ReadOnly Property ParentViewType As ParentViewTypeEnum
		Get
			If TypeOf (ParentViewModel) Is ResourceViewModel Then
				Return ParentViewTypeEnum.Resource
			ElseIf TypeOf (ParentViewModel) Is DebtorViewModel Then
				Return ParentViewTypeEnum.Debtor
			Else
				Return ParentViewTypeEnum.Hirer
			End If
		End Get
	End Property

	Public ReadOnly Property AssignmentsVisible As Boolean
		Get
			' True when the filtered list has at least one row. The assignment loaders raise its
			' change after they finish.
			Return VmFilteredList.Any
		End Get
	End Property

	Public ReadOnly Property ResourceAssignments As IEnumerable(Of ResourceAssignmentViewModel)
		Get
			' Rows are returned only when the parent is a resource and the root resource screen is
			' on tab index 2. In every other case, including other tabs, the result is Nothing
			' rather than an empty sequence. The rows are those whose ResourceID matches the root
			' resource, ordered by DateAssigned.
			If ParentViewType = ParentViewTypeEnum.Resource AndAlso CType(RootViewModel, ResourceViewModel).SelectedTabIndex = 2 Then
				Return VmList.Where(Function(x) x.ResourceID = CType(RootViewModel, ResourceViewModel).ResourceID).OrderBy(Function(x) x.DateAssigned)
			Else
				Return Nothing
			End If
		End Get
	End Property


	''' <summary>
	''' Unlike the labels above, this one has no user-label override.
	''' </summary>
	Public ReadOnly Property HirerName_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("HirerName", "Hirer Name")
		End Get
	End Property

	Public Overrides Function GetFilteredList() As IEnumerable(Of ResourceAssignmentViewModel)
		' A root of Nothing gives Nothing to IsAssignableFrom, which returns False, so the full
		' list is used. If the current pupil activity is Nothing, IsHireType gives Nothing, and If
		' treats that as False.
		If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
			Dim PAActivityServiceClass = CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
			If PAActivityServiceClass.CurrentListViewModel?.IsHireType Then
				' When the root's current activity is a hire, only assignments whose HireID equals
				' that activity's ActivityID are shown. Rows with no HireID are excluded.
				Return VmList.Where(Function(x) PAActivityServiceClass.CurrentListViewModel IsNot Nothing AndAlso x.HireID.HasValue AndAlso (x.HireID = PAActivityServiceClass.CurrentListViewModel.ActivityID)).OrderBy(Function(x) x.DateAssigned)
			End If
		End If
		' Without a hire activity to filter by, every row is shown, oldest DateAssigned first.
		Return VmList.OrderBy(Function(x) x.DateAssigned)
	End Function

	Private m_DeliveryHours As List(Of ChartStringValuePair)
	Public ReadOnly Property DeliveryHours As List(Of ChartStringValuePair)
		Get
			' The chart data is built on first read and then cached. The labels are rewritten only
			' once, so the value prefix is never added twice.
			If m_DeliveryHours Is Nothing Then
				m_DeliveryHours = New List(Of ChartStringValuePair) From {
				New ChartStringValuePair With {
					.Label = "School",
					.Value = 12
					},
					New ChartStringValuePair With {
						.Label = "Pupil",
						.Value = 24
						},
						New ChartStringValuePair With {
							.Label = "Teacher",
							.Value = 12
							},
							New ChartStringValuePair With {
								.Label = "Not Used",
								.Value = 60
								}}
				For Each Item In m_DeliveryHours
					' Each value goes in front of its label in months. For example, "School" with
					' Value 12 becomes a label that starts with 12, formatted by "#0.#0", and ends
					' with "Mths - School".
					Item.Label = $"{Item.Value:#0.#0} Mths - {Item.Label}"
				Next
			End If
			Return m_DeliveryHours
		End Get
	End Property

	Private m_ListAssignmentInGrid As Boolean = False
	Public Property ListAssignmentInGrid As Boolean
		Get
			Return m_ListAssignmentInGrid
		End Get
		Set(value As Boolean)
			' PropertyChanged is raised only when the stored value actually changes.
			If ChangePropertyValue(m_ListAssignmentInGrid, value) Then
				RaisePropertyChanged(NameOf(ListAssignmentInGrid))
			End If
		End Set
	End Property

	Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ResourceAssignmentViewModel) As Task(Of Boolean)
		' The toolbar is refreshed before the base class handles the new current row.
		ToolbarCoordinator.RefreshToolbarOnce()
		Return Await MyBase.CurrentListViewModelChangedAsync(Value)
	End Function

#Region "Get Methods"

	''' <summary>
	''' On failure the reply carries the server error, and the list and current row are left
	''' unchanged. On success the view model is built from the lookup model alone, with no full
	''' model, and is also made the current list item.
	''' </summary>
	Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ResourceAssignmentViewModel))
		Dim ServerReply As New ServerObjectReplyContext(Of ResourceAssignmentViewModel)()
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ResourceReply = Await Proxy.ResourceAssignmentLookupItemAsync(ID)
			If ResourceReply.Success = False Then
				ServerReply.SetError(ResourceReply.ErrorContext)
				Return ServerReply
			End If
			Dim VM As New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = ResourceReply.Model})
			Await VM.InitialiseDataloadAsync
			ServerReply.ReplyObject = VM

			Await SetCurrentListItemAsync(VM)
		End Using

		Return ServerReply
	End Function

	Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		' The list is cleared before the server call. A failed lookup therefore leaves it empty,
		' and RefreshCollectionList is skipped on that path.
		If ClearList Then
			VmList.Clear()
		End If
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ServerReply = Await Proxy.ResourceAssignmentLookupAsync(Predicate)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext
			End If
			For Each Item In ServerReply.ModelList
				Await New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = Item}).InitialiseDataloadAsync
			Next

		End Using

		RefreshCollectionList()
		Return New ServerReplyContext
	End Function

	Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear()
		End If
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ServerReply = Await Proxy.ResourceAssignmentLookupByContactIDAsync(ContactID)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext
			End If
			For Each Item In ServerReply.ModelList
				' When appending, rows whose ResourceAssignment is already in the list are
				' skipped, so a repeated call adds no duplicates. When the list was just cleared,
				' no check is needed.
				If ClearList = False AndAlso VmList.Any(Function(x) x.ResourceAssignment = Item.ResourceAssignment) Then
					Continue For
				End If
				Await New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = Item}).InitialiseDataloadAsync
			Next

		End Using
		Return New ServerReplyContext
	End Function

	Public Async Function GetLookupByHireIDAsync(HireID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear()
		End If
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ServerReply = Await Proxy.ResourceAssignmentLookupByHireIDAsync(HireID)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext
			End If
			For Each Item In ServerReply.ModelList
				If ClearList = False AndAlso VmList.Any(Function(x) x.ResourceAssignment = Item.ResourceAssignment) Then
					Continue For
				End If
				Await New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = Item}).InitialiseDataloadAsync
			Next

		End Using
		Return New ServerReplyContext
	End Function

	Public Async Function GetLookupByResourceIDAsync(ResourceID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear()
		End If
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ServerReply = Await Proxy.ResourceAssignmentLookupByResourceIDAsync(ResourceID)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext
			End If
			For Each Item In ServerReply.ModelList
				If ClearList = False AndAlso VmList.Any(Function(x) x.ResourceAssignment = Item.ResourceAssignment) Then
					Continue For
				End If
				Await New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = Item}).InitialiseDataloadAsync
			Next

		End Using
		Return New ServerReplyContext
	End Function

	Public Async Function GetLookupByContactIDDateReturnedAsync(ContactID As Guid, DateReturned As Date, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList Then
			VmList.Clear()
		End If
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			Dim ServerReply = Await Proxy.ResourceAssignmentLookupByContactIDDateReturnedAsync(ContactID, DateReturned)
			If ServerReply.Success = False Then
				Return ServerReply.ToServerReplyContext
			End If
			For Each Item In ServerReply.ModelList
				Await New ResourceAssignmentViewModel(Me, True, Nothing, New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = Item}).InitialiseDataloadAsync
			Next

		End Using
		Return New ServerReplyContext
	End Function
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
		Dim ServerReply As ServerModelReplyContext(Of ResourceAssignmentModel)
		ServerReply = Await New ResourceAssignmentProxy(UseMaster).GetResourceAssignmentModelAsync(ID)
		' If the call fails or returns no model, the reply is returned and the existing list is
		' kept. Otherwise the list is replaced by the single item.
		If ServerReply.Success = False OrElse ServerReply.Model Is Nothing Then
			Return ServerReply
		End If
		VmList.Clear()
		Await New ResourceAssignmentViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()
		' A standalone collection loads its own lookups. A dependent one relies on its root for
		' them.
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If
		RaisePropertyChanged(NameOf(VmList))
		RaisePropertyChanged(NameOf(VmFilteredList))

		Return ServerReply
	End Function

	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel)
		Using Proxy = New ResourceAssignmentProxy(UseMaster)
			ServerReply = Await Proxy.GetResourceAssignmentModelListAsync(IncludeArchive, Offset, Take)
			' Offset 0 replaces the list and later pages append to it. For example, Offset 0 with
			' Take 50 starts afresh, and Offset 50 adds the next page.
			Await LoadListAsync(ServerReply, Offset = 0)
			Return ServerReply.ToServerReplyContext
		End Using
	End Function

	''' <summary>
	''' ClearList defaults to False here, so these loaders append. The lookup loaders above default
	''' to clearing.
	''' </summary>
	Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
		Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel)
		ServerReply = Await New ResourceAssignmentProxy(UseMaster).GetResourceAssignmentModelListByContactIDAsync(ContactID)

		Await LoadListAsync(ServerReply, ClearList)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return ServerReply
	End Function

	Public Async Function GetItemsByHireIDAsync(HireID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
		Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel)
		ServerReply = Await New ResourceAssignmentProxy(UseMaster).GetResourceAssignmentModelListByHireIDAsync(HireID)

		Await LoadListAsync(ServerReply, ClearList)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return ServerReply
	End Function

	Public Async Function GetItemsByResourceIDAsync(ResourceID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
		Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel)
		ServerReply = Await New ResourceAssignmentProxy(UseMaster).GetResourceAssignmentModelListByResourceIDAsync(ResourceID)

		Await LoadListAsync(ServerReply, ClearList)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return ServerReply
	End Function


	Public Async Function GetItemsByContactIDDateReturnedAsync(ContactID As Guid?, DateReturned As Date?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceAssignmentModel))
		Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel)
		ServerReply = Await New ResourceAssignmentProxy(UseMaster).GetResourceAssignmentModelListByContactIDDateReturnedAsync(ContactID, DateReturned)

		Await LoadListAsync(ServerReply, ClearList)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return ServerReply
	End Function


	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ResourceAssignmentModel), Optional ClearList As Boolean = True) As Task
		' A failed reply leaves the list untouched and raises no change notifications, unlike the
		' lookup loaders, which clear before calling.
		If ServerReply.Success Then
			If ClearList Then
				VmList.Clear()
			End If
			For Each Item In ServerReply.ModelList
				Await New ResourceAssignmentViewModel(Me, True, Item).InitialiseDataloadAsync()
			Next
			RaisePropertyChanged(NameOf(VmList))
			RaisePropertyChanged(NameOf(VmFilteredList))
		End If
	End Function

	''' <summary>
	''' Merges by ResourceAssignment: a matching row gets the new model, and anything else becomes a
	''' new view model. Each row in ItemList is then initialised and has its linked tables loaded.
	''' Rows already in the list but absent from ItemList stay as they are.
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ResourceAssignmentModel)) As Task
		For Each Item In ItemList
			Dim VM = VmList.Where(Function(x) x.ResourceAssignment = Item.ResourceAssignment).FirstOrDefault
			If VM Is Nothing Then
				VM = New ResourceAssignmentViewModel(Me, True, Item)
			Else
				VM.ItemModel = Item
			End If
			Await VM.InitialiseDataloadAsync()
			Await VM.GetLinkedTablesAsync
		Next

	End Function
#End Region

	Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
		'Check Server Validation Methods First
		Dim ServerReply As New ServerReplyContext
		Dim Proxy = New ResourceAssignmentProxy(UseMaster)
		Dim ModelList As New List(Of ResourceAssignmentModel)
		Dim ModelDelete As New List(Of Guid)
		' Every row runs its process check before anything is sent, even rows with no pending
		' change. The first failure stops the whole update before any server write.
		For Each VMItem In VmList
			ServerReply = Await VMItem.BeforeUpdateProcessUserCodeAsync
			If ServerReply.Success = False Then
				Return ServerReply
			End If
		Next
		For Each VMItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
			ServerReply = Await VMItem.BeforeUpdateUserCodeAsync()
			If ServerReply.Success = False Then
				Return ServerReply
			End If
		Next

		' All pending rows go to the server in one batch call. If none are pending, the update,
		' lookup refresh, sync and after-update hooks are all skipped, and only the after-process
		' hooks and the final accept run.
		Dim UpdateList = VmList.Where(Function(ResourceAssignmentViewModel) ResourceAssignmentViewModel.ItemModelBase IsNot Nothing AndAlso ResourceAssignmentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ResourceAssignmentViewModel) ResourceAssignmentViewModel.ItemModel).ToList
		If UpdateList.Count > 0 Then
			ServerReply = Await Proxy.UpdateResourceAssignmentModelListAsync(UpdateList)
			If ServerReply.Success = False Then
				Return ServerReply
			End If
			If ServerReply.Success Then
				' After a successful save, the display lookup model of each added or modified row
				' is reloaded from the server. A failed reload leaves the old lookup values in
				' place.
				For Each VMItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
					Dim ret = Await Proxy.ResourceAssignmentLookupItemAsync(VMItem.ResourceAssignment)
					If ret.Success AndAlso (VMItem.LKResourceAssignmentViewModel IsNot Nothing) AndAlso (ret.Model IsNot Nothing) Then
						VMItem.LKResourceAssignmentViewModel.LKResourceAssignmentModel = ret.Model
					End If
				Next
			Else
				Return ServerReply
			End If
			' Only rows whose lookup has ModifyProperties set are sent to the sync lists. Added or
			' modified rows are copied field by field into a fresh model. Deleted rows are sent by
			' ID alone.
			For Each VMItem As ResourceAssignmentViewModel In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
				If VMItem.LKResourceAssignmentViewModel IsNot Nothing AndAlso VMItem.LKResourceAssignmentViewModel.ModifyProperties Then
					If VMItem.ItemModel.IsAddedOrModified() Then
						Dim NewObj As New ResourceAssignmentModel
						NewObj.ResourceAssignment = VMItem.ResourceAssignment
						NewObj.ResourceID = VMItem.ResourceID
						NewObj.HireID = VMItem.HireID
						NewObj.ContactID = VMItem.ContactID
						NewObj.DateAssigned = VMItem.DateAssigned
						NewObj.DateReturned = VMItem.DateReturned
						NewObj.DateProvided = VMItem.DateProvided
						NewObj.DateReturnDue = VMItem.DateReturnDue
						NewObj.Notes = VMItem.Notes
						ModelList.Add(NewObj)
					ElseIf VMItem.ItemModelBase.IsDeleted Then
						ModelDelete.Add(VMItem.ResourceAssignment)
					End If
				End If
			Next

			If ModelList.Count > 0 Then
				ServerReply = Await Proxy.UpdateResourceAssignmentListToSyncAsync(True, ModelList)
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			End If

			If ModelDelete.Count > 0 Then
				ServerReply = Await Proxy.DeleteResourceAssignmentListToSyncAsync(True, ModelDelete)
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			End If

			For Each VMItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
				ServerReply = Await VMItem.AfterUpdateUserCodeAsync
				If ServerReply.Success = False Then
					Return ServerReply
				End If
			Next

			' Progress is bumped once per collection, and only when a batch was actually sent.
			If RootViewModel IsNot Nothing Then
				RootViewModel.UpdateProgress += 1
			End If
		End If

		For Each VMItem In VmList
			ServerReply = Await VMItem.AfterUpdateProcessUserCodeAsync()
			If ServerReply.Success = False Then
				' Failure here clears that row's Modified flag before returning. The later accept
				' step is not reached, so the object states stay pending.
				VMItem.Modified = False
				Return ServerReply
			End If
		Next

		' The loop works on a copied list because deleted rows are removed from VmList inside it.
		' Changes are accepted first, so a row that is still Deleted afterwards is removed.
		For Each VMItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			VMItem.ItemModel.AcceptAllChanges()

			If VMItem.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
				VmList.Remove(VMItem)
			End If

		Next

		Return ServerReply
	End Function

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		' There is nothing to preload. The pupil lookup is loaded on demand by
		' LoadListLookupsAsync.
		Return Await Task.FromResult(True)
	End Function

	Public Async Function LoadListLookupsAsync(ListLookup As VMResourceAssignmentListLookupEnum) As Task
		Select Case ListLookup
			Case VMResourceAssignmentListLookupEnum.Pupil
				' The lookup is fetched only while PupilLK is Nothing, so repeated calls do not
				' reload it. A failed fetch shows an error and leaves it Nothing, so a later call
				' tries again.
				If PupilLK Is Nothing Then
					Dim ServerReply = Await New PupilProxy(UseMaster).PupilLookupAsync()
					If ServerReply.Success = False Then
						DisplayErrorMessage("Error Loading Pupil Lookup", ServerReply.ErrorContext.ToString)
					Else
						PupilLK = New List(Of LKPupilViewModel)
						For Each LKModel In ServerReply.ModelList
							PupilLK.Add(New LKPupilViewModel With {.LKPupilModel = LKModel})
						Next
						RaisePropertyChanged(NameOf(PupilLK))

					End If
				End If
		End Select

	End Function

	''' <summary>
	''' Set while one of the LoadAssignments methods runs, so that a second call waits until the
	''' first has finished.
	''' </summary>
	Private LoadingAssignments As Boolean = False

	Private m_SelectedResourceAssignment As ResourceAssignmentViewModel
	Public Property SelectedResourceAssignment As ResourceAssignmentViewModel
		Get
			Return m_SelectedResourceAssignment
		End Get
		Set(value As ResourceAssignmentViewModel)
			If ChangePropertyValue(m_SelectedResourceAssignment, value) Then
				RaisePropertyChanged(NameOf(SelectedResourceAssignment))
				' The hire view model is loaded without being awaited; it runs on the caller's
				' context, and the setter returns at its first wait. On later selections the
				' loaded view model is made current instead of being loaded again.
				If SelectedResourceAssignment IsNot Nothing AndAlso SelectedResourceAssignment.IsHireAssignment Then
					' The selection is captured so that a later change of
					' SelectedResourceAssignment does not change which row the running load works
					' on. Errors are caught and shown because nothing awaits this Sub.
					Dim Selected = SelectedResourceAssignment
					Dim LoadHire As Action = Async Sub()
												 Try
													 If Selected.HireViewModel Is Nothing Then
														 Await Selected.LoadHireLocalViewModelAsync
														 Selected.RaisePropertyChanged(NameOf(Selected.HireViewModel))
														 RefreshCollectionList()
													 Else
														 Await Selected.PupilActivityViewModelCollection.SetCurrentListItemAsync(Selected.HireViewModel)
														 RefreshCollectionList()
													 End If
													 RaisePropertyChanged(NameOf(SelectedResourceAssignment))
												 Catch ex As Exception
													 DisplayErrorMessage("Error Loading Hire", ex.Message)
												 End Try
											 End Sub
					LoadHire()
				End If
			End If
		End Set
	End Property

	Public Async Function LoadAssignmentsByResourceLookupAsync(ResourceID As Guid) As Task(Of ServerReplyContext)

		' Waits in one-second steps while another assignment load is running, then claims the flag
		' itself.
		While LoadingAssignments
			Await Task.Delay(1000)
		End While
		LoadingAssignments = True
		' This uses the proxy's default constructor rather than UseMaster.
		Dim reply = Await New ResourceAssignmentProxy().ResourceAssignmentLookupByResourceIDAsync(ResourceID)
		If reply.Success Then
			For Each Item In reply.ModelList
				' Rows already in the list, matched by ResourceAssignment, are skipped. New ones
				' are built with this collection as their owner, and nothing here adds them to
				' VmList directly.
				If VmList.Any(Function(x) x.ResourceAssignment = Item.ResourceAssignment) = False Then
					Dim LKObj As New LKResourceAssignmentViewModel With {
					.LKResourceAssignmentModel = Item}
					Dim NewItem As New ResourceAssignmentViewModel(Me, True, Nothing, LKObj)
				End If
			Next
		End If
		' The refresh and notification run even when the reply failed. The reply is returned to
		' the caller either way.
		RefreshCollectionList(SetCurrentRecordEnum.First)
		RaisePropertyChanged(NameOf(ResourceAssignments))

		LoadingAssignments = False
		Return reply
	End Function

	Public Async Function LoadAssignmentsByHireIDLookupAsync(HireID As Guid) As Task(Of ServerReplyContext)

		While LoadingAssignments
			Await Task.Delay(1000)
		End While
		LoadingAssignments = True
		Dim reply = Await New ResourceAssignmentProxy().ResourceAssignmentLookupByHireIDAsync(HireID)
		If reply.Success Then
			For Each Item In reply.ModelList
				If VmList.Any(Function(x) x.ResourceAssignment = Item.ResourceAssignment) = False Then
					Dim LKObj As New LKResourceAssignmentViewModel With {
					.LKResourceAssignmentModel = Item}
					Dim NewItem As New ResourceAssignmentViewModel(Me, True, Nothing, LKObj)
				End If
			Next
		End If
		' Only AssignmentsVisible is raised here, whereas the resource loader above also refreshes
		' the list and raises ResourceAssignments.
		RaisePropertyChanged(NameOf(AssignmentsVisible))

		LoadingAssignments = False
		Return reply
	End Function

	''' <summary>
	''' Assigns the resource to the hire: assigned now, and provided now when MarkAsProvided. The
	''' new assignment joins the list as the current record and is saved with the collection.
	''' </summary>
	Public Async Function AddResourceAssignmentAsync(ResourceViewModel As ResourceViewModel, HireViewModel As HireViewModel, MarkAsProvided As Boolean, DateReturnDue As Date?) As Task
		' ResourceAssignment and DateAssigned are not set here. They are read back from the new
		' model as it was constructed.
		Dim Model As New ResourceAssignmentModel With {.ResourceID = ResourceViewModel.ResourceID, .HireID = HireViewModel.HireID, .ContactID = HireViewModel.PupilID, .DateReturnDue = DateReturnDue}
		If MarkAsProvided Then
			Model.DateProvided = Now
		End If
		' The lookup model is filled from the new model and the resource view model, so the row
		' can show its resource description, group and category straight away without a server
		' lookup.
		Dim LKObj As New LKResourceAssignmentViewModel With {
		.LKResourceAssignmentModel = New LKResourceAssignmentModel With {.ResourceAssignment = Model.ResourceAssignment, .DateAssigned = Model.DateAssigned, .DateProvided = Model.DateProvided, .DateReturnDue = Model.DateReturnDue,
		.HireID = Model.HireID, .PupilID = Model.ContactID, .ResourceID = Model.ResourceID, .ResourceDsc = ResourceViewModel.ResourceDsc, .RefID = ResourceViewModel.RefID,
		.ResourceCategoryType = ResourceViewModel.ResourceCategoryType, .ResourceGroupDsc = ResourceViewModel.ResourceGroup_ResourceGroupDsc}}
		Dim NewItem As New ResourceAssignmentViewModel(Me, True, Model, LKObj)
		Await NewItem.LoadLookupsAsync()
		' The refresh selects the first record, and the next line then replaces that with the new
		' item as the current row.
		RefreshCollectionList(SetCurrentRecordEnum.First)
		CurrentListViewModel = NewItem
		RaisePropertyChanged(NameOf(AssignmentsVisible))
	End Function


End Class
