Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Represents a record card viewmodel for the ActivitySection table.
''' </summary>
''' <remarks></remarks>
Public Class ActivitySectionViewModel
Inherits RecordCardBaseViewModel(Of ActivitySectionModel)

	#Region "Property Handlers"

	''' <summary>
	''' Gets or Sets the value for the ActivitySection
	''' </summary>
	<VSEditor("tblActivitySection","ActivitySection")>
	Public Overloads Property ActivitySection as Guid
		Get
			'Must use full reference to Bootstrapper otherwise we get circular dependency

			if Bootstrapper.IsDesignMode  Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then Return ItemModel.ActivitySection
			' Without a loaded record the value comes from the lookup's "ID" value. With
			' neither, Return Nothing gives Guid.Empty.
			If LKActivitySectionViewModel IsNot Nothing Then Return LKActivitySectionViewModel.GetValue(Of Guid)("ID")
			Return Nothing
		End Get
		Set(ByVal value As Guid)
			' With no ItemModel the value is dropped. The lookup view model is only read by
			' the getter, never written.
			If ItemModel Is Nothing Then Exit Property

			Dim OldValue = ItemModel.ActivitySection
			If Me.ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") then RaisePropertyChanged("ActivitySection")					
			' This runs on every set, even when ChangePropertyValue reports no change, so the
			' PropertyModified override below also fires for an unchanged value.
			Me.PropertyModified("ActivitySection", OldValue)
		End Set
	End Property
	Public ReadOnly Property ActivitySection_Label() As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ActivitySection", LabelDsc) Then
				Return XperiosLanguage.GetLanguageString("ActivitySection","Activity Section")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property ActivitySection_Visible() As Boolean
		Get
			Select case UserCodeCheckVisibility("ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return false
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return true
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is only a Case Else, so the field is shown in every view mode.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				' Any other visibility value hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivitySection_ToolTip() as String
		Get
			Dim TooltipDsc As String = UserDefinedToolTip("ActivitySection")
			' This test is also true when no tooltip is defined and the value is Nothing.
			If TooltipDsc = "" Then
				Return XperiosLanguage.GetLanguageString("ActivitySection_ToolTip","Enter Activity Section")
			End If
			Return TooltipDsc
		End Get
	End Property


	''' <summary>
	''' Gets or Sets the value for the ActivitySectionDsc
	''' </summary>
	<VSEditor("tblActivitySection","ActivitySectionDsc",MaxLength:=200)>
	Public Overloads Property ActivitySectionDsc as String
		Get
			'Must use full reference to Bootstrapper otherwise we get circular dependency

			if Bootstrapper.IsDesignMode  Then Return "(ActivitySectionDsc Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.ActivitySectionDsc
			If LKActivitySectionViewModel IsNot Nothing Then Return LKActivitySectionViewModel.GetValue(Of String)("ActivitySectionDsc")
			Return Nothing
		End Get
		Set(ByVal value As String)
			' Nothing is ignored, so this setter cannot clear the value to Nothing; an empty
			' string is accepted.
			if value is nothing then exit property
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.ActivitySectionDsc
			If Me.ChangePropertyValue(ItemModel.ActivitySectionDsc, value, "ActivitySectionDsc") then RaisePropertyChanged("ActivitySectionDsc")					
			Me.PropertyModified("ActivitySectionDsc", OldValue)
		End Set
	End Property
	Public ReadOnly Property ActivitySectionDsc_Label() As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ActivitySectionDsc", LabelDsc) Then
				Return XperiosLanguage.GetLanguageString("ActivitySectionDsc","Activity Section")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property ActivitySectionDsc_Visible() As Boolean
		Get
			Select case UserCodeCheckVisibility("ActivitySectionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return false
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return true
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
							' In read-only mode an empty description hides the field. VB
							' string comparison treats Nothing as "", so a missing value hides
							' it too.
							If ActivitySectionDsc = "" then return false
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivitySectionDsc_ToolTip() as String
		Get
			Dim TooltipDsc As String = UserDefinedToolTip("ActivitySectionDsc")
			If TooltipDsc = "" Then
				Return XperiosLanguage.GetLanguageString("ActivitySectionDsc_ToolTip","Enter Activity Section")
			End If
			Return TooltipDsc
		End Get
	End Property


	''' <summary>
	''' Gets or Sets the value for the ActivitySectionNarrative
	''' </summary>
	<VSEditor("tblActivitySection","ActivitySectionNarrative",MaxLength:=2000)>
	Public Overloads Property ActivitySectionNarrative as String
		Get
			'Must use full reference to Bootstrapper otherwise we get circular dependency

			if Bootstrapper.IsDesignMode  Then Return "(ActivitySectionNarrative Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.ActivitySectionNarrative
			If LKActivitySectionViewModel IsNot Nothing Then Return LKActivitySectionViewModel.GetValue(Of String)("ActivitySectionNarrative")
			Return Nothing
		End Get
		Set(ByVal value As String)
			' Nothing is ignored here as well; an empty string is accepted.
			if value is nothing then exit property
			If ItemModel Is Nothing Then Exit Property
			Dim OldValue = ItemModel.ActivitySectionNarrative
			If Me.ChangePropertyValue(ItemModel.ActivitySectionNarrative, value, "ActivitySectionNarrative") then RaisePropertyChanged("ActivitySectionNarrative")					
			Me.PropertyModified("ActivitySectionNarrative", OldValue)
		End Set
	End Property
	Public ReadOnly Property ActivitySectionNarrative_Label() As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ActivitySectionNarrative", LabelDsc) Then
				Return XperiosLanguage.GetLanguageString("ActivitySectionNarrative","Activity Section Narrative")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property ActivitySectionNarrative_Visible() As Boolean
		Get
			Select case UserCodeCheckVisibility("ActivitySectionNarrative")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return false
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return true
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
							' In read-only mode an empty or Nothing narrative hides the field,
							' the same as the description.
							If ActivitySectionNarrative = "" then return false
					End Select
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivitySectionNarrative_ToolTip() as String
		Get
			Dim TooltipDsc As String = UserDefinedToolTip("ActivitySectionNarrative")
			If TooltipDsc = "" Then
				Return XperiosLanguage.GetLanguageString("ActivitySectionNarrative_ToolTip","Enter Activity Section Narrative")
			End If
			Return TooltipDsc
		End Get
	End Property

#End Region

#Region "Map Properties"


Public ReadOnly Property AbbrvDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "AB"
			' The abbreviation comes from the user-defined value first, then from the
			' lookup's, then from one derived from DisplayName.
			Dim Dsc As String = GetAbbrv()
			If Dsc = "" Then
				If LKViewModel is Nothing Then
					Dsc = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					Dsc = LKViewModel.AbbrvDsc			
				End If
			End If
			Return Dsc
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName() As String
		Get

			Dim Dsc As String = GetDisplayName()
			If Dsc = "" then
				If LKViewModel is Nothing then
					Dsc = if(ActivitySectionDsc Is Nothing, "",  ActivitySectionDsc)
					' Only a newly added record with an empty description gets the
					' placeholder; an existing one shows "".
					If Dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then Dsc = "Adding New Record"

				Else
					' The lookup's name is used even when ItemModel holds a different, edited
					' description.
					Dsc = LKViewModel.DisplayName	
				End If
			End If
				
			Return Dsc
		End Get
	End Property


	''' <summary>
	''' Convenience accessor for returning the referenced lkActivitySectionViewModel
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property LKActivitySectionViewModel() as LKActivitySectionViewModel
		Get
			Return LKViewModel
		End Get
	End Property

	#End Region

	#Region "Constructors and Initialisation"

	''' <summary>
	''' Default constructor
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()

	End Sub

	''' <summary>
	''' Creates a new Activity Section Viewmodel
	''' </summary>
	''' <param name="RootViewModel">The Root viewmodel for this particular MVVM structure (usually a page)".</param>
	''' <param name="ParentViewModel">The ParentViewModel in the MVVM structure </param>
	''' <remarks></remarks>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)			
		MyBase.New()

		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel
		' Root, parent and the complex flag are set before InitialiseViewModel, so
		' initialisation sees them.
		MyBase.InitialiseViewModel
	End Sub

	''' <summary>
	''' Sets any lookup values from the parent view model.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function SetLookupValues() As Boolean

		'Me doesn't have any reference tables so just return true

		Return True
	End Function

	''' <summary>
	''' Called when we want to pass a reference to the Extract viewmodel (its parent)
	''' </summary>
	''' <param name="ParentExtractViewModel"></param>
	''' <remarks></remarks>
	Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
		Me.ParentExtractViewModel = ParentExtractViewModel
	End Sub


	Private _ParentExtractViewModel As ActivitySectionViewModel
	Private Property ParentExtractViewModel As ActivitySectionViewModel
		Get
			Return _ParentExtractViewModel			
		End Get
		Set(ByVal value As ActivitySectionViewModel)
			_ParentExtractViewModel = value
		End Set
	End Property


	''' <summary>
	''' Used to release any dependancy lists on this viewmodel
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub ClearDependencyLists()

	End Sub


	Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
		' This goes through the ActivitySection setter, so it is ignored when no ItemModel is
		' loaded and is reported through PropertyModified.
		Me.ActivitySection = ID
	End Sub


	Public Overrides Sub AfterViewModeChanged()
		'Standard code to update the image description with the topic description
		If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ActivitySectionDsc <> "" Then
			' For example, description "Survey" and narrative "Field notes" give "Survey.
			' Field notes". A Nothing narrative concatenates as "", which gives "Survey. ".
			SetImageDescription(Me.ActivitySectionDsc & ". " & Me.ActivitySectionNarrative)			
		End If
	End Sub


	Public Overrides Sub PropertyModified(Of T)(ByVal PropertyName As String, ByVal OldValue As T, Optional ByVal SetModified As Boolean = True)
		' Base handling runs first, then the image description is refreshed from either text
		' field, in edit mode only and only while a description exists.
		MyBase.PropertyModified(Of T)(PropertyName, OldValue, SetModified)
		Select Case PropertyName
			Case "ActivitySectionDsc", "ActivitySectionNarrative"
				'Standard code to update the image description with the topic description
				If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ActivitySectionDsc <> "" Then
					SetImageDescription(Me.ActivitySectionDsc & ". " & Me.ActivitySectionNarrative)			
				End If
		End Select
	End Sub

	''' <summary>
	''' Loads the data from the proxy to the viewmodel.
	''' </summary>
	''' <param name="ID">The ID of the item to load</param>
	''' <remarks>Loads the database record and any other data associated with the viewmodel</remarks>
	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		'Note: To avoid the Database connection being open at the same time as other viewmodels which cause deadlocks
		Me.ID = ID  'Set the ID

		Return Await GetItemAsync(IncludeDependantsMask)

	End Function		

	''' <summary>
	''' Loads the data from the proxy to the viewmodel.
	''' </summary>
	''' <remarks>Loads the database record and any other data associated with the viewmodel</remarks>
	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(of ServerReplyContext)

		' The mask is stored before the early return, so it is kept even when no reload
		' happens.
		Me.IncludeDependantsMask = IncludeDependantsMask	

		' When no update is required, the current record is kept and a new ServerReplyContext
		' is returned without loading.
		If Not Await UpdateRequiredAsync() Then
			Return New ServerReplyContext()
		End If

		' LoadLookupsAsync here always returns True, as this record has no reference tables.
		Me.LookupsLoaded = Await LoadLookupsAsync()

		BeforeGetItem()
		' Load Me
		Using proxy As New ActivitySectionProxy(UseMaster)

			Dim RepCon As ServerModelReplyContext(Of ActivitySectionModel) = Await proxy.GetActivitySectionModelAsync(Me.ID)

			If RepCon.Success then
				' A successful reply with no model is turned into a not-found failure, and
				' ItemModel keeps whatever it held before.
				If RepCon.Model Is Nothing then
					RepCon.ResultInformation = ""
					RepCon.Success = false
					RepCon.ErrorContext = New ErrorContext(String.Format("ActivitySection with ID {0} not found", Me.ID))
					Return RepCon.ToServerReplyContext()
				End If

				' ItemModel is assigned before the linked tables and AfterGetItemAsync run, so
				' both work on the new record.
				ItemModel = RepCon.Model


				Await LoadLinkedTablesAsync()
				Await AfterGetItemAsync()
				' This is cleared after AfterGetItemAsync, so values set while loading do not
				' leave the card marked modified.
				Me.Modified = False
			End If
			Return RepCon.ToServerReplyContext()
		End Using

	End Function


	''' <summary>
	''' Retrieves the LookupItem 
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

		' The lookup loads at most once. On a failed reply LKViewModel stays Nothing, so a
		' later call tries again.
		If Me.LKViewModel Is Nothing Then
			Using proxy As New ActivitySectionProxy(UseMaster)
				'Load The LK Object
				Dim repcon As ServerLKModelReplyContext(Of LKActivitySectionModel) = Await proxy.ActivitySectionLookupItemAsync(Me.ID)
				If repcon.Success Then	

					Me.LKViewModel = New LKActivitySectionViewModel With {.LKActivitySectionModel = repcon.Model}

					'Asynchroniously load the lookups
					Await LoadLookupsAsync()
				End If
				Return repcon
			End Using
		End If

		Return New ServerReplyContext()
	End Function

	''' <summary>
	''' Loads any linked tables as part of the recordcard. 
	''' </summary>
	''' <remarks>Tables with 1-1 relationships to this table should be loaded here. Do not load 1-M tables here</remarks>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

		'No child tables for the Activity Section Viewmodel
		Return Await Task.FromResult(New ServerReplyContext)

	End Function

	#End Region

	#Region "Updating"			

	''' <summary>
	''' Updates the Database
	''' </summary>
	''' <remarks></remarks>
	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		' If the before-process user code fails, nothing is saved and its reply is returned.
		Dim RepCon As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

		If RepCon.Success Then

			Using proxy As New ActivitySectionProxy(UseMaster)
				' Unchanged records skip the proxy and go straight to the after-process user
				' code below.
				If Me.ItemModel.IsAddedOrModifiedOrDeleted Then

					RepCon = await BeforeUpdateUserCodeAsync()

					' UpdateStages counts the stage before the proxy call, and UpdateProgress
					' advances after it whether the call succeeded or not.
					UpdateStages += 1
					RepCon = Await proxy.UpdateActivitySectionModelAsync(ItemModel)
					UpdateProgress += 1

					If RepCon.Success Then

						RepCon = Await AfterUpdateUserCodeAsync()

						If RepCon.Success Then
							Me.Modified = False

							'Update the LookupValue
							Dim LKVMColl As LKActivitySectionViewModelCollection = Nothing
							' The shared lookup list is refreshed only when the display
							' container holds an ActivitySection lookup collection; otherwise
							' only the sync copy is updated.
							If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKActivitySectionViewModelCollection Then
								LKVMColl = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
							End If

							' UpdateLKDataAsync branches on the model's WasAddedOrModified and
							' WasDeleted state, so keep this call ahead of AcceptAllChanges
							' below.
							Await UpdateLKDataAsync(proxy, LKVMColl)

							If LKVMColl IsNot Nothing Then
								LKVMColl.RefreshLookupList()
							End If
							Me.RaisePropertyChanged("LKViewModel")

							'Accept All changes to model
							Me.ItemModel.AcceptAllChanges()
						End If
					End If

				End If

				' After-process user code runs for unchanged records too, but only when every
				' earlier step succeeded.
				If RepCon.Success Then

					RepCon = Await AfterUpdateProcessUserCodeAsync()

				End If

				Return RepCon
			End Using

		End If

		Return RepCon

	End Function

	''' <summary>
	''' Updates the LK list should any LK data have changed
	''' </summary>
	''' <param name="ActivitySectionProxy"></param>
	''' <param name="LKActivitySectionViewModelCollection"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateLKDataAsync(ByVal ActivitySectionProxy As ActivitySectionProxy, ByVal LKActivitySectionViewModelCollection As LKActivitySectionViewModelCollection) As Task
		Dim RepCon As ServerLKModelReplyContext(Of LKActivitySectionModel)
		If ItemModel.WasAddedOrModified Then

			' Only these four fields go into the sync model, and they are taken from the
			' current property values.
			Dim Model As new ActivitySectionModel With{
			.ActivitySection = Me.ActivitySection,
			.ActivitySectionDsc = Me.ActivitySectionDsc,
			.ActivitySectionNarrative = Me.ActivitySectionNarrative,
			.Archive = Me.Archive}
			' The sync copy is updated whether or not a collection was passed.
			Await ActivitySectionProxy.UpdateActivitySectionToSyncAsync(True, Model)

			'Get the latest from the DB and update the LK ViewModelCollection 
			If LKActivitySectionViewModelCollection IsNot Nothing Then
				RepCon = Await ActivitySectionProxy.ActivitySectionLookupItemAsync(Me.ActivitySection)
				If RepCon.Success AndAlso RepCon.Model IsNot Nothing Then
					Dim LKModel As LKActivitySectionModel = RepCon.Model
					' A new record is appended to the list and made current. An edited one has
					' the model of its entry replaced in place, matched on the "ID" value.
					If ItemModel.WasAdded Then
						'Create a new LKVM add it to the LK collection and set the CurrentLkViewModel to the LKVM
						'Some lookups dont have LKVMCollections because they're not meant to be edited, so check its not Nothing.
						If LKActivitySectionViewModelCollection.VMLK IsNot Nothing Then
							Dim LKVM As New LKActivitySectionViewModel With {.LKActivitySectionModel = LKModel}
							LKActivitySectionViewModelCollection.VMLK.Add(LKVM)
							Await LKActivitySectionViewModelCollection.SetCurrentLKViewModelAsync(LKVM)
						End If
					Else
						If LKActivitySectionViewModelCollection IsNot Nothing AndAlso LKActivitySectionViewModelCollection.VMLK IsNot Nothing Then
							Dim LKVM = LKActivitySectionViewModelCollection.VMLK.FirstOrDefault(Function(a) a.GetValue(Of Guid)("ID") = Me.ActivitySection)
							If LKVM IsNot Nothing Then
								LKVM.LKActivitySectionModel = LKModel
							End If
						End If
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted Then
			'delete from the LK 
			Dim LKVM As LKActivitySectionViewModel = Nothing
			If LKActivitySectionViewModelCollection IsNot Nothing AndAlso LKActivitySectionViewModelCollection.VMLK IsNot Nothing Then
				LKVM = LKActivitySectionViewModelCollection.VMLK.FirstOrDefault(Function(a) a.GetValue(Of Guid)("ID") = Me.ActivitySection)
			End If
			If LKVM IsNot Nothing Then
				Dim LKModel As LKActivitySectionModel = LKVM.LKActivitySectionModel
				LKActivitySectionViewModelCollection.VMLK.Remove(LKVM)
				' After the removal, an empty filtered list clears the current lookup;
				' otherwise the selection is reset to index -1.
				If LKActivitySectionViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKActivitySectionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKActivitySectionViewModelCollection.SetSelectedAsync(-1)
				End If
			End If

			' The sync delete runs after the local list is updated, and also when no
			' collection was passed.
			Await ActivitySectionProxy.DeleteActivitySectionToSyncAsync(True, Me.ActivitySection)
		End If
           
	End Function 

	''' <summary>
	''' Updates the LK list should any LK data have changed
	''' </summary>
	''' <param name="ActivitySectionProxy"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function UpdateLKDataAsync(ByVal ActivitySectionProxy As ActivitySectionProxy) As Task
           
		' This overload only updates the sync copy; the lookup list is left untouched.
		If ItemModel.WasAddedOrModified Then

			Dim Model As New ActivitySectionModel With{
			.ActivitySection = Me.ActivitySection,
			.ActivitySectionDsc = Me.ActivitySectionDsc,
			.ActivitySectionNarrative = Me.ActivitySectionNarrative,
			.Archive = Me.Archive}
			Await ActivitySectionProxy.UpdateActivitySectionToSyncAsync(True, Model)

		ElseIf ItemModel.WasDeleted Then
			Await ActivitySectionProxy.DeleteActivitySectionToSyncAsync(True, Me.ActivitySection)
		End If

	End Function
       
	#End Region


	#Region "Check User Code"

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		LookupsLoaded = True
		Return Await Task.FromResult(True)

	End Function

	Public Overrides Async Function InitialiseDataloadAsync() As Task(of ServerReplyContext)
		'Overload because Activity Sections haves no other lookups to load
		Me.AddImageManager (7)
		' The image manager is added before the base data load runs.
		Return Await MyBase.InitialiseDataloadAsync()
	End Function

	#End Region

End Class
