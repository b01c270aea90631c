' A record-card view model that shows one campaign record's identifier and description to a UI,
' with a label, visibility and tooltip companion for each field, and that loads, saves and syncs
' the record through CampaignProxy. The field getters read from the loaded ItemModel when there is
' one, otherwise from the lookup row LKCampaignViewModel, so values can be shown before a full
' load. GetItemAsync stores the ID, loads lookups, fetches the model with a dependants mask and,
' when bit 1 is set, fills the child stage collection. SaveDataAsync wraps the proxy update in
' user-code hooks, then pushes the change to the sync store and refreshes the console's lookup
' list and each stage's lookup data before accepting changes.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class CampaignViewModel
	Inherits RecordCardBaseViewModel(Of CampaignModel)
#Region " Boolean Values "
	<VSEditor("tblCampaign", "Campaign")>
	Public Property Campaign As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' A full model takes priority; when only the lookup row has been fetched, for example
			' after GetLookupItemAsync, the ID is read from its "ID" value.
			If ItemModel IsNot Nothing Then
				Return ItemModel.Campaign
			ElseIf LKCampaignViewModel IsNot Nothing Then
				Return LKCampaignViewModel.GetValue(Of Guid)("ID")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			' Writes are dropped until a model is loaded, so the lookup row is never written
			' through this setter.
			If ItemModel Is Nothing Then Exit Property
			' The old value is captured before ChangePropertyValue updates the field, so that
			' PropertyModified receives the prior value.
			Dim Tmp = ItemModel.Campaign
			' Change notification is raised only when ChangePropertyValue reports a change, but
			' PropertyModified is called either way.
			If ChangePropertyValue(ItemModel.Campaign, value, "Campaign") Then RaisePropertyChanged("Campaign")
			PropertyModified("Campaign", Tmp, True)
		End Set
	End Property
	Public ReadOnly Property Campaign_Label As String
		Get
			Dim Result As String = ""
			' A user-defined label, signalled by UserGetLabelDsc returning True, replaces the
			' localized default.
			If UserGetLabelDsc("Campaign", Result) Then Return Result
			Return XperiosLanguage.GetLanguageString("Campaign", "Campaign")
		End Get
	End Property
	Public ReadOnly Property Campaign_Visible As Boolean
		Get
			' User code decides first; Notspecified falls back to the default, which for this
			' field is always visible, and any other value hides it.
			Select Case UserCodeCheckVisibility("Campaign")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim TmpViewMode = ViewMode
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Campaign_ToolTip As String
		Get
			Dim Result = UserDefinedToolTip("Campaign")
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("Campaign_ToolTip", "Enter Campaign")
			Return Result
		End Get
	End Property
	<VSEditor("tblCampaign", "CampaignDsc", MaxLength:=100)>
	Public Property CampaignDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CampaignDsc Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.CampaignDsc
			ElseIf LKCampaignViewModel IsNot Nothing Then
				Return LKCampaignViewModel.GetValue(Of String)("CampaignDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A null assignment is dropped before the model is touched, while an empty string is
			' still written.
			If value Is Nothing Then Exit Property
			If ItemModel Is Nothing Then Exit Property
			Dim Tmp = ItemModel.CampaignDsc
			If ChangePropertyValue(ItemModel.CampaignDsc, value, "CampaignDsc") Then RaisePropertyChanged("CampaignDsc")
			PropertyModified("CampaignDsc", Tmp, True)
		End Set
	End Property
	Public ReadOnly Property CampaignDsc_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("CampaignDsc", Result) Then Return Result
			Return XperiosLanguage.GetLanguageString("CampaignDsc", "Campaign")
		End Get
	End Property
	Public ReadOnly Property CampaignDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CampaignDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In View mode an empty description hides the field; a null description also
					' hides it, because VB string equality treats Nothing as equal to "".
					Select Case ViewMode
						Case ViewModeEnum.View
							If CampaignDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CampaignDsc_ToolTip As String
		Get
			Dim Result = UserDefinedToolTip("CampaignDsc")
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("CampaignDsc_ToolTip", "Enter Campaign")
			Return Result
		End Get
	End Property
#End Region
#Region " Custom Values "
	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "AB"
			' The abbreviation is resolved in order: user-defined first, then one derived from
			' DisplayName when there is no lookup row, otherwise the lookup row's own
			' abbreviation.
			Dim Result = GetAbbrv()
			If Result = "" Then
				If LKViewModel Is Nothing Then
					Result = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					Result = LKViewModel.AbbrvDsc
				End If
			End If
			Return Result
		End Get
	End Property
	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The name is resolved as user-defined, then the description, then "Adding New Record"
			' for a newly added model whose description is empty; when a lookup row exists, its
			' name is used instead of the description.
			Dim Result = GetDisplayName()
			If Result = "" Then
				If LKViewModel Is Nothing Then
					Result = If(CampaignDsc Is Nothing, "", CampaignDsc)
					If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Result = "Adding New Record"
				Else
					Result = LKViewModel.DisplayName
				End If
			End If
			Return Result
		End Get
	End Property
#End Region
#Region " Public Properties "
	Public Property CampaignStageViewModelCollection As CampaignStageViewModelCollection
	''' <summary>
	''' The current stage is held on the collection itself, so DefineDependantViewModels must have
	''' created the collection before this property is read or written.
	''' </summary>
	Public Property CurrentCampaignStageViewModel As CampaignStageViewModel
		Get
			Return CampaignStageViewModelCollection.CurrentListViewModel
		End Get
		Set(value As CampaignStageViewModel)
			' ChangePropertyValue gets an empty property name, so the notification is raised here
			' under this property's own name.
			If ChangePropertyValue(CampaignStageViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentCampaignStageViewModel")
		End Set
	End Property
	''' <summary>
	''' The base LKViewModel is cast to the campaign lookup type; the result is Nothing when no
	''' lookup row is set.
	''' </summary>
	Public ReadOnly Property LKCampaignViewModel As LKCampaignViewModel
		Get
			Return DirectCast(LKViewModel, LKCampaignViewModel)
		End Get
	End Property
	''' <summary>
	''' Assigned only through SetParentExtractViewModel.
	''' </summary>
	Private Property ParentExtractViewModel As CampaignViewModel
#End Region
#Region " Constructors "
	Public Sub New()
	End Sub
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
				   ByVal ParentViewModel As IUpdateableViewModel,
				   Optional ByVal ComplexViewModel As Boolean = True)
		' Root, parent and the complexity flag are assigned before InitialiseViewModel runs, so
		' the initialisation can see them.
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel
		InitialiseViewModel()
	End Sub
#End Region
#Region " View Model "

	Public Overrides Sub DefineDependantViewModels()
		' The stage collection shares this record's root and takes this view model as its parent.
		CampaignStageViewModelCollection = New CampaignStageViewModelCollection(RootViewModel, Me, True)
	End Sub
	Protected Overrides Function SetLookupValues() As Boolean
		Dim Result = True
		' Resetting lookups empties the stage list; the result is always True.
		CampaignStageViewModelCollection.ClearCollection(True)
		Return Result
	End Function
	Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
		Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, CampaignViewModel)
	End Sub
	Protected Overrides Sub ClearDependencyLists()
		CampaignStageViewModelCollection.ClearCollection(True)
	End Sub

	''' <summary>
	''' Adds a stage to the model, wraps it in a view model bound to the stage collection, marks
	''' this record modified, then refreshes the collection so the new record is current.
	''' </summary>
	Public Function AddCampaignStage() As CampaignStageViewModel
		Dim ChildItem = ItemModel.AddCampaignStage()
		Dim NewViewModel As New CampaignStageViewModel(Me.CampaignStageViewModelCollection, True, ChildItem, Nothing, False)
		Me.Modified = True
		CampaignStageViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.NewRecord)
		Return NewViewModel
	End Function

#End Region
#Region " Custom Functions "
	Public Overrides Sub SetRecordID(ByVal ID As Guid)
		' The ID goes through the Campaign setter, so it is ignored while no model is loaded.
		Campaign = ID
	End Sub
	Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await GetItemAsync(IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' An empty reply is returned without fetching when UpdateRequiredAsync reports that no
		' reload is needed.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
		'Get Lookup Data
		Me.LookupsLoaded = Await LoadLookupsAsync()
		BeforeGetItem()
		'Get Data
		Dim ServerModelReplyContext As ServerModelReplyContext(Of CampaignModel)
		ServerModelReplyContext = Await (New CampaignProxy(UseMaster, False)).GetCampaignModelAsync(Me.ID, Me.IncludeDependantsMask)
		If ServerModelReplyContext.Success Then
			' A successful reply that carries no model is turned into a failure with a not-found
			' error, so callers see Success as False.
			If ServerModelReplyContext.Model Is Nothing Then
				ServerModelReplyContext.ResultInformation = ""
				ServerModelReplyContext.Success = False
				ServerModelReplyContext.ErrorContext = New ErrorContext($"Campaign with ID {ID} not found", "", "")
				Return ServerModelReplyContext.ToServerReplyContext
			End If
			'Extract Data
			Me.ItemModel = ServerModelReplyContext.Model
			Await LoadLinkedTablesAsync()
			Await AfterGetItemAsync()
			Modified = False
		End If
		Return ServerModelReplyContext.ToServerReplyContext
	End Function

	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
		' An existing lookup row ends the call early with an empty reply.
		If LKViewModel IsNot Nothing Then Return New ServerReplyContext
		Using CampaignProxy As New CampaignProxy(UseMaster, False)
			Dim ServerLKModelReplyContext = Await CampaignProxy.CampaignLookupItemAsync(ID)
			If ServerLKModelReplyContext.Success Then
				LKViewModel = New LKCampaignViewModel With {.LKCampaignModel = ServerLKModelReplyContext.Model}
				Await LoadLookupsAsync()
			End If
			Return ServerLKModelReplyContext
		End Using
	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Bit 1 of the mask selects the stage list: a mask of 3 loads stages, a mask of 2 does
		' not.
		If (IncludeDependantsMask And 1) <> 0 Then
			Await CampaignStageViewModelCollection.LoadDependantListAsync(ItemModel.CampaignStageModels)
			CampaignStageViewModelCollection.RefreshCollectionList()
		End If
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' The process-level hook runs first; any failed step returns its reply at once.
		Dim ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
		If ServerReplyContext.Success = False Then Return ServerReplyContext
		Dim CampaignProxy As New CampaignProxy(UseMaster, False)
		' An unchanged model skips the server update and goes straight to the after-process hook.
		If ItemModel.IsAddedOrModifiedOrDeleted Then
			ServerReplyContext = Await BeforeUpdateUserCodeAsync()
			If ServerReplyContext.Success = False Then Return ServerReplyContext
			UpdateStages += 1
			ServerReplyContext = Await CampaignProxy.UpdateCampaignModelAsync(ItemModel)
			UpdateProgress += 1
			If ServerReplyContext.Success Then ServerReplyContext = Await AfterUpdateUserCodeAsync()
			If ServerReplyContext.Success Then
				Modified = False
				Dim LKCampaignViewModelCollection As LKCampaignViewModelCollection = Nothing
				' The console's lookup collection is used only when it holds campaigns; otherwise
				' Nothing is passed on and the lookup list is left untouched.
				If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKCampaignViewModelCollection Then LKCampaignViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKCampaignViewModelCollection)
				Await UpdateLKDataAsync(CampaignProxy, LKCampaignViewModelCollection)
				If LKCampaignViewModelCollection IsNot Nothing Then LKCampaignViewModelCollection.RefreshLookupList()

				Dim CampaignStageProxy As New DataProxy.CampaignStageProxy(UseMaster, False)
				' Stages without a model are skipped; each remaining stage pushes its own sync
				' update.
				For Each CampaignStageViewModel As CampaignStageViewModel In CampaignStageViewModelCollection.VmFilteredList
					If CampaignStageViewModel.ItemModel Is Nothing Then Continue For
					Await CampaignStageViewModel.UpdateLKDataAsync(CampaignStageProxy)
				Next
				CampaignStageViewModelCollection.RefreshDependantList()

				RaisePropertyChanged("LKViewModel")
				' AcceptAllChanges comes after the lookup and stage syncs, which read the model's
				' WasAdded, WasAddedOrModified and WasDeleted flags.
				ItemModel.AcceptAllChanges()
			End If
		End If
		' A failure from the update or the after-update hook returns here, so the after-process
		' hook does not run.
		If ServerReplyContext.Success = False Then Return ServerReplyContext
		ServerReplyContext = Await AfterUpdateProcessUserCodeAsync()
		Return ServerReplyContext
	End Function

	''' <summary>
	''' Sends a copy holding only the ID, description and Archive to the sync store, then mirrors
	''' the change in the lookup list: an added record gets a new row that is made current, and a
	''' modified one has its existing row's model replaced with a fresh server lookup.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal CampaignProxy As CampaignProxy, ByVal LKCampaignViewModelCollection As LKCampaignViewModelCollection) As Task
		If ItemModel.WasAddedOrModified Then
			Dim CampaignModel As CampaignModel = New CampaignModel With {.Campaign = Campaign, .CampaignDsc = CampaignDsc}
			CampaignModel.Archive = Archive
			Dim ServerReplyContext = Await CampaignProxy.UpdateCampaignToSyncAsync(True, CampaignModel)
			If LKCampaignViewModelCollection IsNot Nothing Then
				Dim ServerLKModelReplyContext = Await CampaignProxy.CampaignLookupItemAsync(Me.Campaign)
				If ServerLKModelReplyContext.Success Then
					Dim LKModel = ServerLKModelReplyContext.Model
					If LKModel IsNot Nothing Then
						If ItemModel.WasAdded Then
							If LKCampaignViewModelCollection.VMLK Is Nothing Then Exit Function

							Dim LKViewModel As New LKCampaignViewModel With {.LKCampaignModel = LKModel}
							LKCampaignViewModelCollection.VMLK.Add(LKViewModel)
							Await LKCampaignViewModelCollection.SetCurrentLKViewModelAsync(LKViewModel)
						Else
							If LKCampaignViewModelCollection Is Nothing Then Exit Function
							If LKCampaignViewModelCollection.VMLK Is Nothing Then Exit Function
							' The row is matched on an ID equal to this campaign; when nothing
							' matches, the list is left unchanged.
							Dim LKViewModel = LKCampaignViewModelCollection.VMLK.
										   Where(Function(Item) Item.ID = Me.Campaign).
										   FirstOrDefault
							If LKViewModel Is Nothing Then Exit Function
							LKViewModel.LKCampaignModel = LKModel

						End If
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted Then
			Dim LKViewModel As LKCampaignViewModel = Nothing
			' On delete the local lookup row is removed first, then the selection is reset: no
			' current row when the filtered list is empty, otherwise the selection index is set to
			' -1.
			If LKCampaignViewModelCollection IsNot Nothing AndAlso LKCampaignViewModelCollection.VMLK IsNot Nothing Then
				LKViewModel = LKCampaignViewModelCollection.VMLK.
							  Where(Function(Item) Item.ID = Me.Campaign).
							  FirstOrDefault
				Dim LKModel = LKViewModel?.LKCampaignModel
				LKCampaignViewModelCollection.VMLK.Remove(LKViewModel)
				If LKCampaignViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKCampaignViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKCampaignViewModelCollection.SetSelectedAsync(-1)
				End If
			End If
			' The sync delete runs whether or not a lookup collection was supplied.
			Dim ServerReplyContext = Await CampaignProxy.DeleteCampaignToSyncAsync(True, Me.Campaign)
		End If
	End Function


	''' <summary>
	''' The same sync update and delete as the overload above, without touching any lookup list.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal CampaignProxy As CampaignProxy) As Task
		If ItemModel.WasAddedOrModified Then
			Dim CampaignModel As CampaignModel = New CampaignModel With {.Campaign = Campaign, .CampaignDsc = CampaignDsc}
			CampaignModel.Archive = Archive
			Dim ServerReplyContext = Await CampaignProxy.UpdateCampaignToSyncAsync(True, CampaignModel)
		ElseIf ItemModel.WasDeleted Then
			Dim ServerReplyContext = Await CampaignProxy.DeleteCampaignToSyncAsync(True, Me.Campaign)
		End If
	End Function

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' No lookups are loaded for campaigns; the flag is set and True is returned.
		LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function

#End Region
End Class
