' Presents one vision workflow record to the UI as a record card. Getters read from the loaded
' ItemModel first and fall back to the lookup view model (LKViewModel) when no full model is
' present. Setters write through ChangePropertyValue and record the change with PropertyModified.
' GetItem loads lookups, fetches the model through VisionWorkflowProxy and fills the dependent
' workflow item collection through LoadLinkedTables; Save sends changes back, then copies them to
' sync storage and to the console's lookup collection through UpdateLKData.
' DefineDependantViewModels must run before SetLookupValues, ClearDependencyLists or
' AddVisionWorkflowItem, because those use the item collection it creates without a null check.
Imports System.Collections.ObjectModel

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class VisionWorkflowViewModel
	Inherits RecordCardBaseViewModel(Of VisionWorkflowModel)

	''' <summary>
	''' Record key. The getter tries design mode, then the loaded ItemModel, then the lookup's "ID"
	''' column, and returns Nothing otherwise. The setter needs a loaded ItemModel. It reads
	''' OldValue before ChangePropertyValue so that PropertyModified receives the value from before
	''' the change, and PropertyModified is called even when the value did not change.
	''' </summary>
	<VSEditor("tblVisionWorkflow", "VisionWorkflow")>
	Public Property VisionWorkflow As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.VisionWorkflow
			ElseIf LKVisionWorkflowViewModel IsNot Nothing Then
				Return LKVisionWorkflowViewModel.GetValue(Of Guid)("ID")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			Dim OldValue As Guid = ItemModel.VisionWorkflow
			If ChangePropertyValue(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then
				RaisePropertyChanged("VisionWorkflow")
			End If
			PropertyModified("VisionWorkflow", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property VisionWorkflow_Label As String
		Get
			Dim LabelDsc As String = ""
			' UserGetLabelDsc fills LabelDsc through its ByRef argument when a user label exists;
			' otherwise the text comes from GetTextString with "Vision Workflow" as the fallback.
			If Not UserGetLabelDsc("VisionWorkflow", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VisionWorkflow", "Vision Workflow")
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property VisionWorkflow_Visible As Boolean
		Get
			' User code decides visibility; CheckValue shows the key in every view mode, and any
			' unlisted result hides it.
			Select Case UserCodeCheckVisibility("VisionWorkflow")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VisionWorkflow_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("VisionWorkflow")
			' An empty user tooltip falls back to a fixed prompt.
			If ToolTip = "" Then ToolTip = "Enter VisionWorkflow"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
	Public Property VisionWorkflowDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(VisionWorkflowDsc Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.VisionWorkflowDsc
			ElseIf LKVisionWorkflowViewModel IsNot Nothing Then
				Return LKVisionWorkflowViewModel.GetValue(Of String)("VisionWorkflowDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored, so it neither clears the description nor marks it as
			' modified.
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.VisionWorkflowDsc
				If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then
					RaisePropertyChanged("VisionWorkflowDsc")
				End If
				PropertyModified("VisionWorkflowDsc", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VisionWorkflowDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("VisionWorkflowDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VisionWorkflowDsc", "Vision Workflow")
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode a blank description hides the field; VB's string = treats
						' Nothing as equal to "", so a null description hides it too. Outside View
						' mode it stays visible so it can be filled in.
						If VisionWorkflowDsc = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("VisionWorkflowDsc")
			If ToolTip = "" Then ToolTip = "Enter VisionWorkflowDsc"
			Return ToolTip
		End Get
	End Property

	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "AB"
			Else
				' A user-supplied abbreviation wins; otherwise the abbreviation comes from
				' DisplayName, or from the lookup's own AbbrvDsc when a lookup view model is
				' attached.
				Dim Abbrv As String = GetAbbrv()
				If Abbrv = "" Then
					If LKViewModel Is Nothing Then
						Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
					Else
						Abbrv = LKViewModel.AbbrvDsc
					End If
				End If
				Return Abbrv
			End If
		End Get
	End Property

	Public ReadOnly Property DisplayName As String
		Get
			' Resolution order: user display name, then the lookup's DisplayName if one is
			' attached, then the description. Example: no override, no lookup, empty description
			' and a newly added model gives "Adding New Record".
			Dim DisplayValue As String = GetDisplayName()
			If DisplayValue = "" Then
				If LKViewModel Is Nothing Then
					DisplayValue = CoreFunctions.IIf(VisionWorkflowDsc Is Nothing, "", VisionWorkflowDsc)
					If DisplayValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then DisplayValue = "Adding New Record"
				Else
					DisplayValue = LKViewModel.DisplayName
				End If
			End If
			Return DisplayValue
		End Get
	End Property

	'Auto Generated Code for Dependant Tables

	Public Property VisionWorkflowItemViewModelCollection As VisionWorkflowItemViewModelCollection

	''' <summary>
	''' Backing field for the selected workflow item; PropertyChanged is raised only when
	''' ChangePropertyValue reports that the reference changed.
	''' </summary>
	Private m_CurrentVisionWorkflowItemViewModel As VisionWorkflowItemViewModel
	Public Property CurrentVisionWorkflowItemViewModel As VisionWorkflowItemViewModel
		Get
			Return m_CurrentVisionWorkflowItemViewModel
		End Get
		Set(value As VisionWorkflowItemViewModel)
			If ChangePropertyValue(m_CurrentVisionWorkflowItemViewModel, value) Then
				RaisePropertyChanged("CurrentVisionWorkflowItemViewModel")
			End If
		End Set
	End Property

	Public ReadOnly Property FormWidth As Integer
		Get
			' Only a positive user width is used; zero or a negative value falls back to 800 (and
			' 300 for the height below).
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			End If
			Return 800
		End Get
	End Property
	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			End If
			Return 300
		End Get
	End Property

	Private Property vmLK As ObservableCollection(Of ILKVisionWorkflowViewModel)

	''' <summary>
	''' DirectCast passes Nothing through as Nothing but throws InvalidCastException if LKViewModel
	''' holds a different lookup type.
	''' </summary>
	Public ReadOnly Property LKVisionWorkflowViewModel As LKVisionWorkflowViewModel
		Get
			Return DirectCast(LKViewModel, LKVisionWorkflowViewModel)
		End Get
	End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' When no separate view model is passed, the parent record card also serves as
	''' ParentViewModel.
	''' </summary>
	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel,
				   Optional ByVal ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If
	End Sub

	Public Overrides Sub DefineDependantViewModels()
		' The item collection receives this card as parent record card and as parent view model.
		' Its list's CollectionChanged event goes to LinkedTable_CollectionChanged.
		VisionWorkflowItemViewModelCollection = New VisionWorkflowItemViewModelCollection(Me, ParentContainerViewModel, Me, True)
		AddHandler VisionWorkflowItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
	End Sub

	Protected Overrides Function SetLookupValues() As Boolean
		Dim Success As Boolean = True
		' The only lookup work is emptying the item collection, so this always reports success.
		VisionWorkflowItemViewModelCollection.ClearCollection()

		Return Success
	End Function

	Protected Overrides Sub ClearDependencyLists()
		VisionWorkflowItemViewModelCollection.ClearCollection()
	End Sub

	Protected Overrides Sub LoadLinkedTables()
		' Guarded because the item collection exists only after DefineDependantViewModels;
		' ItemModel must already be loaded.
		If VisionWorkflowItemViewModelCollection IsNot Nothing Then VisionWorkflowItemViewModelCollection.LoadDependantList(ItemModel.VisionWorkflowItemModels)
	End Sub

	Public Function AddVisionWorkflowItem() As VisionWorkflowItemViewModel
		' The new item model is created inside ItemModel, wrapped in a view model by the
		' collection, and the card is flagged Modified so the pending addition is visible before
		' Save.
		Dim VisionWorkflowItemModel As VisionWorkflowItemModel = ItemModel.AddVisionWorkflowItem
		Dim VisionWorkflowItemViewModel As VisionWorkflowItemViewModel = VisionWorkflowItemViewModelCollection.Add(VisionWorkflowItemModel)
		Modified = True
		Return VisionWorkflowItemViewModel

	End Function
	Public Overrides Sub SetRecordID(ID As Guid)
		' Goes through the VisionWorkflow setter, so the new ID is also recorded through
		' PropertyModified.
		Me.VisionWorkflow = ID
	End Sub

	Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
	Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			' Returns a new list of the non-archived entries on each call, or Nothing until
			' LoadLookups has set the source list.
			If TortenixFormLK IsNot Nothing Then
				Return (From lk In TortenixFormLK
					Where Not lk.Archive
					).ToList
			End If
			Return Nothing
		End Get
	End Property

	Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
	Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
		Get
			If VisionObservationLK IsNot Nothing Then
				Return (From lk In VisionObservationLK
					Where Not lk.Archive
					).ToList
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Builds an instance with empty full and lookup models so that the design-time getters have
	''' objects to read.
	''' </summary>
	Public Shared ReadOnly Property VisionWorkflowViewModel_DesignMode() As VisionWorkflowViewModel
		Get
			'Used to support design mode in ViewModelLocator
			Dim VisionWorkflowViewModel As New VisionWorkflowViewModel
			Dim VisionWorkflowModel As New VisionWorkflowModel
			VisionWorkflowViewModel.ItemModel = VisionWorkflowModel

			Dim LKVisionWorkflowmodel As New LKVisionWorkflowModel
			Dim LKVisionWorkflowViewModel As New LKVisionWorkflowViewModel
			LKVisionWorkflowViewModel.LKVisionWorkflowModel = LKVisionWorkflowmodel
			VisionWorkflowViewModel.LKViewModel = LKVisionWorkflowViewModel

			Return VisionWorkflowViewModel
		End Get
	End Property

	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Stores the ID, then defers to the overload that uses it.
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When UpdateRequired says no fetch is needed, an empty reply is returned and nothing is
		' loaded.
		If Not UpdateRequired() Then
			Return New ServerReplyContext
		End If
		LookupsLoaded = Await LoadLookups()
		BeforeGetItem()
		Dim Proxy As New VisionWorkflowProxy
		Dim Reply As ServerModelReplyContext(Of VisionWorkflowModel) = Await Proxy.GetVisionWorkflowAsync(ID, Me.IncludeDependantsMask, False)
		If Reply.Success Then
			' A successful call that returns no model is turned into a failed reply with a
			' not-found message, and ItemModel keeps its previous value.
			If Reply.Model Is Nothing Then
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New ErrorContext(String.Format("VisionWorkflow with ID {0} not found", ID), "", "")
				Return Reply.ToServerReplyContext
			End If
			' Order matters: the model is assigned before LoadLinkedTables reads its item models,
			' RaisePropertyChanged("") then refreshes every binding, and Modified is reset last so
			' the load itself leaves the card unmodified.
			ItemModel = Reply.Model
			LoadLinkedTables()
			AfterGetItem()
			RaisePropertyChanged("")
			Modified = False
		End If
		Return Reply.ToServerReplyContext
	End Function

	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		' The lookup row is fetched only once; when LKViewModel is already set, an empty reply is
		' returned.
		If LKViewModel Is Nothing Then
			Using Proxy As New VisionWorkflowProxy
				Dim Reply As ServerLKModelReplyContext(Of LKVisionWorkflowModel) = Await Proxy.VisionWorkflowLookupItemAsync(ID, False)
				If Reply.Success Then
					LKViewModel = New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = Reply.Model}
					Await LoadLookups()
				End If
				Return Reply
			End Using
		End If
		Return New ServerReplyContext
	End Function

	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		' Save runs only if OKToSave succeeds, and the user hook BeforeUpdateUserCode can stop it.
		' Any failed reply is returned unchanged.
		Dim Reply As ServerReplyContext = OKToSave()
		If Reply.Success Then
			StartScreenUpdate("Updating " & DisplayName, 0)
			Reply = Await BeforeUpdateUserCode()
			If Reply.Success Then
				Dim Proxy As New VisionWorkflowProxy
				' The server is called only when the model has pending added, modified or deleted
				' state; otherwise the reply from BeforeUpdateUserCode is returned.
				If ItemModel.IsAddedOrModifiedOrDeleted() Then
					' UpdateStages and UpdateProgress each rise by one around the server call,
					' driving the screen-update progress.
					UpdateStages += 1
					Reply = Await Proxy.UpdateVisionWorkflowAsync(ItemModel, False)
					UpdateProgress += 1
					If Reply.Success Then
						Dim LKCollection As LKVisionWorkflowViewModelCollection = Nothing
						' The console's lookup collection is used only when it holds vision
						' workflows; otherwise LKCollection stays Nothing and UpdateLKData only
						' writes sync data.
						If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKVisionWorkflowViewModelCollection Then LKCollection = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKVisionWorkflowViewModelCollection)
						Reply = Await AfterUpdateUserCode()
						If Reply.Success Then
							Modified = False
							' Sync and lookup updates run before AcceptAllChanges below, while the
							' model still reports whether it was added, modified or deleted.
							Await UpdateLKData(Proxy, LKCollection)
							If LKCollection IsNot Nothing Then
								LKCollection.RefreshLookupList()
								Dim ItemProxy As New VisionWorkflowItemProxy
								' Each visible item with a loaded model sends its own sync data,
								' and then the dependent list is refreshed. This happens only when
								' the console lookup collection applies.
								For Each ItemViewModel As VisionWorkflowItemViewModel In VisionWorkflowItemViewModelCollection.vmFilteredList
									If ItemViewModel.ItemModel IsNot Nothing Then
										Await ItemViewModel.UpdateLKData(ItemProxy)
									End If
								Next
								VisionWorkflowItemViewModelCollection.RefreshDependantList()
							End If
							RaisePropertyChanged("LKViewModel")
							ItemModel.AcceptAllChanges()
						End If
					End If
				End If
			End If
			' Ends the screen update whenever one was started, even when a later step returned a
			' failed reply.
			EndScreenUpdate()
		End If
		Return Reply
	End Function

	''' <summary>
	''' Added or modified: the sync record is written, then the lookup row is fetched again; a new
	''' record is appended to vmLK, and an existing one has the model of its entry with the same ID
	''' replaced. Deleted: the entry is taken out of vmLK and the sync record is deleted.
	''' </summary>
	Public Async Function UpdateLKData(VisionWorkflowProxy As VisionWorkflowProxy, LKVisionWorkflowViewModelCollection As LKVisionWorkflowViewModelCollection) As Task
		If ItemModel.WasAddedOrModified() Then
			Dim SyncModel As syncVisionWorkflowModel = New syncVisionWorkflowModel With {
				.VisionWorkflow = VisionWorkflow,
				.VisionWorkflowDsc = VisionWorkflowDsc,
				.Archive = Archive}
			Await VisionWorkflowProxy.UpdateVisionWorkflowToSyncAsync(True, SyncModel, False)
			If LKVisionWorkflowViewModelCollection IsNot Nothing Then
				Dim Reply As ServerLKModelReplyContext(Of LKVisionWorkflowModel) = Await VisionWorkflowProxy.VisionWorkflowLookupItemAsync(VisionWorkflow, False)
				If Reply.Success AndAlso Reply.Model IsNot Nothing Then
					Dim LKModel As LKVisionWorkflowModel = Reply.Model
					If ItemModel.WasAdded() Then
						If LKVisionWorkflowViewModelCollection.vmLK IsNot Nothing Then
							LKVisionWorkflowViewModelCollection.vmLK.Add(New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = LKModel})
						End If
					Else
						Dim LKItem As LKVisionWorkflowViewModel = (From lk In LKVisionWorkflowViewModelCollection.vmLK
							Where lk.ID = VisionWorkflow).FirstOrDefault
						If LKItem IsNot Nothing Then LKItem.LKVisionWorkflowModel = LKModel
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted() Then
			Dim LKItem As LKVisionWorkflowViewModel = Nothing
			If LKVisionWorkflowViewModelCollection IsNot Nothing Then
				LKItem = (From lk In LKVisionWorkflowViewModelCollection.vmLK
					Where lk.ID = VisionWorkflow).FirstOrDefault
				Dim LKModel As LKVisionWorkflowModel = Nothing
				If LKItem IsNot Nothing Then LKModel = LKItem.LKVisionWorkflowModel
				LKVisionWorkflowViewModelCollection.vmLK.Remove(LKItem)
			End If
			Await VisionWorkflowProxy.DeleteVisionWorkflowToSyncAsync(True, VisionWorkflow, False)
		End If
	End Function

	''' <summary>
	''' Same sync write or delete as the overload above, without touching any lookup collection.
	''' </summary>
	Public Async Function UpdateLKData(VisionWorkflowProxy As VisionWorkflowProxy) As Task
		If ItemModel.WasAddedOrModified() Then
			Dim SyncModel As syncVisionWorkflowModel = New syncVisionWorkflowModel With {
				.VisionWorkflow = VisionWorkflow,
				.VisionWorkflowDsc = VisionWorkflowDsc,
				.Archive = Archive}
			Await VisionWorkflowProxy.UpdateVisionWorkflowToSyncAsync(True, SyncModel, False)
		ElseIf ItemModel.WasDeleted() Then
			Await VisionWorkflowProxy.DeleteVisionWorkflowToSyncAsync(True, VisionWorkflow, False)
		End If
	End Function

	''' <summary>
	''' The flag is set before the first await, so later calls on this instance skip loading and
	''' return True at once. ConfigureAwait(False) lets the code after each await, including the
	''' RaisePropertyChanged calls, run off the calling context.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		If Not LookupsLoaded Then
			LookupsLoaded = True

			Dim FormProxy As New TortenixFormProxy
			Dim FormReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await FormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
			Dim FormList As New List(Of LKTortenixFormViewModel)
			' A failed request leaves an empty list rather than Nothing, so the Available list
			' then returns an empty list instead of Nothing.
			If FormReply.Success Then
				For Each LKModel As LKTortenixFormModel In FormReply.ModelList
					FormList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKModel})
				Next
				TortenixFormLK = FormList
			Else
				TortenixFormLK = New List(Of LKTortenixFormViewModel)
			End If
			RaisePropertyChanged("AvailableTortenixFormLK")
			RaisePropertyChanged("TortenixForm_DisplayName")
			RaisePropertyChanged("TortenixForm_DisplayName")

			Dim ObservationProxy As New VisionObservationProxy
			Dim ObservationReply As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await ObservationProxy.VisionObservationLookupAsync("", False).ConfigureAwait(False)
			Dim ObservationList As New List(Of LKVisionObservationViewModel)
			' Handled like the form lookup: successful models are wrapped in view models, and a
			' failure yields an empty list.
			If ObservationReply.Success Then
				For Each LKModel As LKVisionObservationModel In ObservationReply.ModelList
					ObservationList.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = LKModel})
				Next
				VisionObservationLK = ObservationList
			Else
				VisionObservationLK = New List(Of LKVisionObservationViewModel)
			End If
			RaisePropertyChanged("AvailableVisionObservationLK")
			RaisePropertyChanged("VisionObservation_DisplayName")
			RaisePropertyChanged("VisionObservation_DisplayName")
		End If
		' Returns True whether or not either lookup request succeeded, so GetItem marks lookups as
		' loaded in both cases.
		Return True
	End Function

End Class
