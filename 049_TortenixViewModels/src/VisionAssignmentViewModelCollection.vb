' Keeps a client-side list of vision assignment view models, fills it from server queries or from
' data a parent has already loaded, and writes pending changes back to the server. Each GetItem or
' GetItemsBy query fetches through a new VisionAssignmentProxy, rebuilds vmList, notifies bindings
' and, when the collection stands alone, loads the four lookup lists once. A collection built as a
' dependency reads every lookup from its ParentViewModel by property name and skips its own lookup
' fetches. UpdateListAsync sends pending edits in ordered phases and bumps the parent record
' card's UpdateProgress, while IncrementUpdateStages raises its UpdateStages when anything is
' pending.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Threading.Tasks


''' <summary>
''' Typed list collection for vision assignments; most list state such as vmList, selection and the
''' dependency flags comes from ListBaseViewModelCollection.
''' </summary>
Public Class VisionAssignmentViewModelCollection
	Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

#Region "Constructors"
	''' <summary>
	''' Parameterless constructor, used by the design-mode sample below; no parent view models are
	''' set, so the parent-dependent paths have nothing to work with.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' ParentViewModel falls back to the record card when none is given, and IsDependancyViewModel
	''' defaults to True, so by default lookups are read from that parent rather than fetched.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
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

#Region "LoadList"
	''' <summary>
	''' Rebuilds vmList only when the reply succeeded; a failed reply leaves the current items in
	''' place.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of VisionAssignmentModel))
		If ServerReply.Success Then
			vmList.Clear()
			For Each m In ServerReply.ModelList
				' Each item view model is created with this collection as its owner and then given
				' the server model.
				Dim vm As New VisionAssignmentViewModel(Me, True)
				vm.ItemModelBase = m
			Next
			' Both the list and its filtered view are notified, because bindings may be attached
			' to either.
			RaisePropertyChanged(NameOf(vmList))
			RaisePropertyChanged(NameOf(vmFilteredList))
		End If
		' This check sits outside the Success branch, so after a failed reply an existing
		' non-empty list is still reselected.
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
	End Sub

	''' <summary>
	''' Loads items a parent has already fetched, such as child records returned with a parent
	''' model, without any server call.
	''' </summary>
	Public Sub LoadDependantList(ItemList As List(Of VisionAssignmentModel))
		' A new collection instance replaces vmList instead of clearing it, so anything holding
		' the old instance keeps the old items; the notifications below tell bindings to pick up
		' the new one.
		vmList = New System.Collections.ObjectModel.ObservableCollection(Of VisionAssignmentViewModel)
		For Each m In ItemList
			Dim vm As New VisionAssignmentViewModel(Me, True)
			' Assigns ItemModel here, whereas the server-load paths assign ItemModelBase.
			vm.ItemModel = m
		Next
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
		RaisePropertyChanged(NameOf(vmList))
		RaisePropertyChanged(NameOf(vmFilteredList))
	End Sub
#End Region

#Region "Add Methods"
	''' <summary>
	''' Wraps a single model in a new item view model, copying its VisionAssignment key into ID so
	''' that RefreshModifiedItem can find it later.
	''' </summary>
	Public Function Add(VisionAssignmentModel As VisionAssignmentModel) As VisionAssignmentViewModel
		Dim vm As New VisionAssignmentViewModel(Me, True)
		vm.ID = VisionAssignmentModel.VisionAssignment
		vm.ItemModelBase = VisionAssignmentModel
		Return vm
	End Function
#End Region


#Region "Refresh Modified Item"
	''' <summary>
	''' Requires an item with this ID to be in vmList, because the notification is called directly
	''' on the FirstOrDefault result. An empty property name is the INotifyPropertyChanged
	''' convention for "all properties changed", so every binding on that item re-reads.
	''' </summary>
	Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
	End Sub
#End Region

#Region "Increment UpdateStages"
	''' <summary>
	''' Raises the parent's UpdateStages by one when any item has a pending add, modify or delete,
	''' no matter how many items are pending. With no record card parent it does nothing.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If ParentRecordCardViewModel IsNot Nothing Then
			If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
				ParentRecordCardViewModel.UpdateStages += 1
			End If
		End If
	End Sub
#End Region

#Region "Lookup Lists"
	''' <summary>
	''' Backing list used only when the collection is standalone; in dependency mode the getter
	''' ignores it even if a value was set.
	''' </summary>
	Private m_VisionPeriodLK As List(Of LKVisionPeriodViewModel)
	Public Property VisionPeriodLK() As List(Of LKVisionPeriodViewModel)
		Get
			If IsDependancyViewModel Then
				' Dependency mode looks the list up on the parent by this property's name, so the
				' parent must expose a value under the same name.
				Return ParentViewModel.GetValue(Of List(Of LKVisionPeriodViewModel))(NameOf(VisionPeriodLK))
			End If
			Return m_VisionPeriodLK
		End Get
		Set(ByVal value As List(Of LKVisionPeriodViewModel))
			m_VisionPeriodLK = value
		End Set
	End Property
	''' <summary>
	''' Only the non-archived entries, for pickers. Standalone use needs VisionPeriodLK to be
	''' populated first, which LoadLookups does.
	''' </summary>
	Public ReadOnly Property AvailableVisionPeriodLK() As List(Of LKVisionPeriodViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionPeriodViewModel))(NameOf(AvailableVisionPeriodLK))
			End If
			' Builds a new filtered list on each read. For example, three periods with one
			' archived yield two entries.
			Return VisionPeriodLK.Where(Function(x) x.Archive = False).ToList
		End Get
	End Property

	''' <summary>
	''' Workflow lookup, with the same standalone/dependency split as the period lookup.
	''' </summary>
	Private m_VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
	Public Property VisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowViewModel))(NameOf(VisionWorkflowLK))
			End If
			Return m_VisionWorkflowLK
		End Get
		Set(ByVal value As List(Of LKVisionWorkflowViewModel))
			m_VisionWorkflowLK = value
		End Set
	End Property
	''' <summary>
	''' Non-archived workflows; standalone mode needs VisionWorkflowLK loaded first.
	''' </summary>
	Public ReadOnly Property AvailableVisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowViewModel))(NameOf(AvailableVisionWorkflowLK))
			End If
			Return VisionWorkflowLK.Where(Function(x) x.Archive = False).ToList
		End Get
	End Property

	''' <summary>
	''' Teacher lookup list, cached in this field only when the collection is standalone.
	''' </summary>
	Private m_TeacherLK As List(Of LKTeacherViewModel)
	Public Property TeacherLK() As List(Of LKTeacherViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))(NameOf(TeacherLK))
			End If
			Return m_TeacherLK
		End Get
		Set(ByVal value As List(Of LKTeacherViewModel))
			m_TeacherLK = value
		End Set
	End Property
	''' <summary>
	''' Non-archived teachers, read from the parent in dependency mode.
	''' </summary>
	Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))(NameOf(AvailableTeacherLK))
			End If
			Return TeacherLK.Where(Function(x) x.Archive = False).ToList
		End Get
	End Property

	''' <summary>
	''' Workflow-item lookup list, following the same pattern as the other three lookups.
	''' </summary>
	Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
	Public Property VisionWorkflowItemLK() As List(Of LKVisionWorkflowItemViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))(NameOf(VisionWorkflowItemLK))
			End If
			Return m_VisionWorkflowItemLK
		End Get
		Set(ByVal value As List(Of LKVisionWorkflowItemViewModel))
			m_VisionWorkflowItemLK = value
		End Set
	End Property
	''' <summary>
	''' Non-archived workflow items; standalone mode needs VisionWorkflowItemLK loaded first.
	''' </summary>
	Public ReadOnly Property AvailableVisionWorkflowItemLK() As List(Of LKVisionWorkflowItemViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))(NameOf(AvailableVisionWorkflowItemLK))
			End If
			Return VisionWorkflowItemLK.Where(Function(x) x.Archive = False).ToList
		End Get
	End Property
#End Region

#Region "DesignMode"
	''' <summary>
	''' Builds a fresh sample collection on each read, holding one design-mode assignment for
	''' designer previews.
	''' </summary>
	Public Shared ReadOnly Property VisionAssignmentViewModelCollection_DesignMode As VisionAssignmentViewModelCollection
		Get
			Dim vmc As New VisionAssignmentViewModelCollection
			vmc.vmList.Add(VisionAssignmentViewModel.VisionAssignmentViewModel_DesignMode)
			Return vmc
		End Get
	End Property
#End Region


#Region "Data Interaction"
#Region "Server CRUD Methods"
	''' <summary>
	''' Loads a single assignment, replacing the list with it when the server returns a model. A
	''' successful reply with no model leaves the list untouched.
	''' </summary>
	Public Async Function GetItem(ID As System.Guid, VisionAssignmentDependantsFlag As VisionAssignmentDependantEnum) As Task(Of ServerReplyContext)
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentAsync(ID, VisionAssignmentDependantsFlag, False)
		If ServerReply.Success Then
			If ServerReply.Model IsNot Nothing Then
				vmList.Clear()
				Dim vm = New VisionAssignmentViewModel(Me, True)
				vm.ItemModelBase = ServerReply.Model
				' The dependants flag is a bit mask; child items load only when the
				' VisionAssignmentItems bit is set. For example, if the flag holds that bit
				' together with another one, the And keeps just that bit and the test passes.
				If (VisionAssignmentDependantsFlag And VisionAssignmentDependantEnum.VisionAssignmentItems) = VisionAssignmentDependantEnum.VisionAssignmentItems Then
					vm.VisionAssignmentItemViewModelCollection.LoadDependantList(ServerReply.Model.VisionAssignmentItemModels)
				End If
				' Lookups load only for a standalone collection and before selection, so the
				' selected item's display names can resolve.
				If IsDependancyViewModel = False Then
					LookupsLoaded = Await LoadLookups()
				End If
				SetSelected(-1, True)
				RaisePropertyChanged(NameOf(vmList))
				RaisePropertyChanged(NameOf(vmFilteredList))
			End If
		End If
		' The reply is returned whether or not it succeeded, so callers must check Success
		' themselves.
		Return ServerReply
	End Function

	''' <summary>
	''' Query by teacher. LoadList rebuilds the list only on success, but lookups are still loaded
	''' after a failed reply.
	''' </summary>
	Public Async Function GetItemsByTeacherID(TeacherID As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByTeacherIDAsync(TeacherID, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Same flow as the teacher query, filtered by moderator.
	''' </summary>
	Public Async Function GetItemsByModerator(Moderator As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByModeratorAsync(Moderator, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Same flow, filtered by partner.
	''' </summary>
	Public Async Function GetItemsByPartner(Partner As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByPartnerAsync(Partner, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Same flow, filtered by vision workflow.
	''' </summary>
	Public Async Function GetItemsByVisionWorkflow(VisionWorkflow As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionWorkflowAsync(VisionWorkflow, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Same flow, filtered by vision period.
	''' </summary>
	Public Async Function GetItemsByVisionPeriod(VisionPeriod As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionPeriodAsync(VisionPeriod, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Combined filter: the period and the workflow must both match, and both are passed to the
	''' proxy in that order.
	''' </summary>
	Public Async Function GetItemsByVisionPeriodVisionWorkflow(VisionPeriod As System.Guid, VisionWorkflow As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionPeriodVisionWorkflowAsync(VisionPeriod, VisionWorkflow, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Combined filter on period and teacher.
	''' </summary>
	Public Async Function GetItemsByVisionPeriodTeacherID(VisionPeriod As System.Guid, TeacherID As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionPeriodTeacherIDAsync(VisionPeriod, TeacherID, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Combined filter on period and partner.
	''' </summary>
	Public Async Function GetItemsByVisionPeriodPartner(VisionPeriod As System.Guid, Partner As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionPeriodPartnerAsync(VisionPeriod, Partner, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Combined filter on period and moderator.
	''' </summary>
	Public Async Function GetItemsByVisionPeriodModerator(VisionPeriod As System.Guid, Moderator As System.Guid, IncludeVisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim ServerProxy As New VisionAssignmentProxy
		Dim ServerReply = Await ServerProxy.GetVisionAssignmentByVisionPeriodModeratorAsync(VisionPeriod, Moderator, IncludeVisionAssignmentDependantsMask, False)
		LoadList(ServerReply)
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookups()
		End If
		Return ServerReply
	End Function

	''' <summary>
	''' Saves pending changes in three phases, stopping at the first failed server call. If nothing
	''' is pending, the new empty ServerReplyContext is returned as is.
	''' </summary>
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		Dim ListReply As New ServerReplyContext
		'Items To Sync
		Dim ServerProxy As New VisionAssignmentProxy
		Dim SyncVisionAssignmentModels = New List(Of Models.syncVisionAssignmentModel)
		Dim VisionAssignmentsToDelete As New List(Of Guid)
		' Each pending item goes to at most one of the two lists. For example, with A modified and
		' marked ModifyProperties, B deleted, and C added, A goes to the sync list, B to the
		' delete list, and C to neither, although all three are still sent in the third phase.
		For Each List In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
			' This branch comes first, so a deleted item whose lookup view model is marked
			' ModifyProperties is synced, not put on the delete list.
			If List.LKVisionAssignmentViewModel IsNot Nothing AndAlso List.LKVisionAssignmentViewModel.ModifyProperties Then
				Dim VisionAssignmentToAdd As New syncVisionAssignmentModel With
				{
					.VisionAssignment = List.VisionAssignment,
					.VisionPeriod = List.VisionPeriod,
					.VisionWorkflow = List.VisionWorkflow,
					.TeacherID = List.TeacherID,
					.Partner = List.Partner,
					.PartnerRequested = List.PartnerRequested,
					.PartnerResponseDate = List.PartnerResponseDate,
					.PartnerResponse = List.PartnerResponse,
					.PartnerResponseNote = List.PartnerResponseNote,
					.Moderator = List.Moderator,
					.ModeratorRequested = List.ModeratorRequested,
					.ModeratorResponseDate = List.ModeratorResponseDate,
					.ModeratorResponse = List.ModeratorResponse,
					.ModeratorResponseNote = List.ModeratorResponseNote
				}
				SyncVisionAssignmentModels.Add(VisionAssignmentToAdd)
			ElseIf List.ItemModelBase.IsDeleted Then
				VisionAssignmentsToDelete.Add(List.VisionAssignment)
			End If
		Next

		If SyncVisionAssignmentModels.Count > 0 Then
			' Phase one: on failure, return at once so that neither deletes nor the full update
			' are sent.
			ListReply = Await ServerProxy.UpdateVisionAssignmentListToSyncAsync(True, SyncVisionAssignmentModels, False)
			If ListReply.Success = False Then
				Return ListReply
			End If
		End If
		If VisionAssignmentsToDelete.Count > 0 Then
			' Phase two sends the keys of deleted items.
			ListReply = Await ServerProxy.DeleteVisionAssignmentListToSyncAsync(True, VisionAssignmentsToDelete, False)
			If ListReply.Success = False Then
				Return ListReply
			End If
		End If

		' Phase three re-reads the pending flags and sends the full models of every pending item,
		' including the items handled above.
		Dim VisionAssignmentModels = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList
		If VisionAssignmentModels.Count > 0 Then
			ListReply = Await ServerProxy.UpdateVisionAssignmentListAsync(VisionAssignmentModels, False)
			If ListReply.Success Then
				' After a successful update, each added or modified item's lookup model is re-read
				' from the server. A failed lookup read is skipped silently and leaves the old
				' lookup model in place.
				For Each m In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					Dim ML = Await ServerProxy.VisionAssignmentLookupItemAsync(m.VisionAssignment, False)
					If ML.Success Then
						If m.LKVisionAssignmentViewModel IsNot Nothing Then
							m.LKVisionAssignmentViewModel.LKVisionAssignmentModel = ML.Model
						End If
					End If
				Next
			End If
			' Progress is counted whenever phase three ran, even if that update failed; the failed
			' reply is still what gets returned.
			If ParentRecordCardViewModel IsNot Nothing Then
				ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If
		Return ListReply
	End Function
#End Region
#Region "Function GetLookup"
	''' <summary>
	''' Loads the four lookup lists one after another, each with its own proxy. It always returns
	''' True, and a failed lookup becomes an empty list rather than Nothing, so the Available
	''' properties can still filter it.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		With Me
			If .LookupsLoaded Then Return True
			' The flag is set before any await, so a call that arrives while loading is in
			' progress returns True at once, even though the lists are not filled yet.
			.LookupsLoaded = True
			' In dependency mode nothing is fetched; the lookups come from the parent, and the
			' flag stays set.
			If .IsDependancyViewModel Then Return True
			Dim VisionPeriodProxy As New VisionPeriodProxy
			Dim VisionPeriodReply = Await VisionPeriodProxy.VisionPeriodLookupAsync("", False)
			Dim VisionPeriodList As New List(Of LKVisionPeriodViewModel)
			If VisionPeriodReply.Success Then
				For Each m In VisionPeriodReply.ModelList
					Dim vm As New LKVisionPeriodViewModel With {.LKVisionPeriodModel = m}
					VisionPeriodList.Add(vm)
				Next
				.VisionPeriodLK = VisionPeriodList
			Else
				.VisionPeriodLK = New List(Of LKVisionPeriodViewModel)
			End If
			' After each list is assigned, the filtered list and the related display-name
			' properties are notified so that bindings re-read them.
			.RaisePropertyChanged(NameOf(AvailableVisionPeriodLK))
			.RaisePropertyChanged("VisionPeriod_DisplayName")
			.RaisePropertyChanged("VisionPeriod_DisplayName")

			Dim VisionWorkflowProxy As New VisionWorkflowProxy
			Dim VisionWorkflowReply = Await VisionWorkflowProxy.VisionWorkflowLookupAsync("", False)
			Dim VisionWorkflowList As New List(Of LKVisionWorkflowViewModel)
			If VisionWorkflowReply.Success Then
				For Each m In VisionWorkflowReply.ModelList
					Dim vm As New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = m}
					VisionWorkflowList.Add(vm)
				Next
				.VisionWorkflowLK = VisionWorkflowList
			Else
				.VisionWorkflowLK = New List(Of LKVisionWorkflowViewModel)
			End If
			.RaisePropertyChanged(NameOf(AvailableVisionWorkflowLK))
			.RaisePropertyChanged("VisionWorkflow_DisplayName")
			.RaisePropertyChanged("VisionWorkflow_DisplayName")

			Dim TeacherProxy As New TeacherProxy
			Dim TeacherReply = Await TeacherProxy.TeacherLookupAsync("", False)
			Dim TeacherList As New List(Of LKTeacherViewModel)
			If TeacherReply.Success Then
				For Each m In TeacherReply.ModelList
					Dim vm As New LKTeacherViewModel With {.LKTeacherModel = m}
					TeacherList.Add(vm)
				Next
				.TeacherLK = TeacherList
			Else
				.TeacherLK = New List(Of LKTeacherViewModel)
			End If
			' The teacher list feeds four display-name notifications, including the ones for the
			' partner and moderator fields, so all of them refresh once it loads.
			.RaisePropertyChanged(NameOf(AvailableTeacherLK))
			.RaisePropertyChanged("Teacher_DisplayName")
			.RaisePropertyChanged("TeacherID_DisplayName")
			.RaisePropertyChanged("Partner_DisplayName")
			.RaisePropertyChanged("Moderator_DisplayName")

			Dim VisionWorkflowItemProxy As New VisionWorkflowItemProxy
			Dim VisionWorkflowItemReply = Await VisionWorkflowItemProxy.VisionWorkflowItemLookupAsync("", False)
			Dim VisionWorkflowItemList As New List(Of LKVisionWorkflowItemViewModel)
			If VisionWorkflowItemReply.Success Then
				For Each m In VisionWorkflowItemReply.ModelList
					Dim vm As New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = m}
					VisionWorkflowItemList.Add(vm)
				Next
				.VisionWorkflowItemLK = VisionWorkflowItemList
			Else
				.VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
			End If
			.RaisePropertyChanged(NameOf(AvailableVisionWorkflowItemLK))
			.RaisePropertyChanged("VisionWorkflowItem_DisplayName")
			.RaisePropertyChanged("VisionWorkflowItem_DisplayName")

		End With

		' Callers assign this result to LookupsLoaded, which this method has already set.
		Return True
	End Function

#End Region

#End Region

End Class

#Region "enums"
#End Region
