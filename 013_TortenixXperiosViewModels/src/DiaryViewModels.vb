' Loads required-duration statistics rows for an activity plan year and session through the diary
' data proxy and wraps each row model in an item view model kept in a bindable list collection.
' GetItemsAsync fetches the server reply and LoadListAsync refills VmList from it, then raises a
' change notification and selects the first record. Each item forwards its properties to its
' model, and the value setters flag the model, the item and, when attached, the parent collection
' as modified while passing the previous value to PropertyModified. Companion _Label, _Visible and
' _ToolTip properties ask user hooks first and fall back to language strings, default visibility
' rules and fixed tooltip text. Items reach their parent links through the collection that created
' them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectRequiredDurationStatsViewModelCollection
	Inherits ListBaseViewModelCollection(Of Diary_SelectRequiredDurationStatsViewModel)

	''' <summary>
	''' Performs no initialisation at all; the design-mode factory below uses it to get a throwaway
	''' parent for its sample item.
	''' </summary>
	Sub New()
	End Sub

	''' <summary>
	''' Both updateable parent links are cleared and the collection is flagged as not a dependency
	''' before InitialiseViewModel and DefineMenuToolBar run, so those two calls see the final
	''' parent state.
	''' </summary>
	Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		Me.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' When ParentViewModel is omitted, ParentUpdateableViewModel fills both roles.
	''' IsDependancyViewModel is left at whatever the base holds.
	''' </summary>
	Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' The item constructor appends itself to VmList because it is created attached, so the
	''' returned item is already listed. Unlike loaded items, it is not run through
	''' InitialiseDataloadAsync, and no list notification or refresh is raised.
	''' </summary>
	Public Overloads Function Add(ByVal Diary_SelectRequiredDurationStatsModel As Diary_SelectRequiredDurationStatsModel) As Diary_SelectRequiredDurationStatsViewModel
		Return New Diary_SelectRequiredDurationStatsViewModel(Me, True) With {
			.ItemModel = Diary_SelectRequiredDurationStatsModel
		}
	End Function

	''' <summary>
	''' The reply is returned after loading so the caller can still check Success and read the raw
	''' model list.
	''' </summary>
	Public Async Function GetItemsAsync(ByVal ActivityPlanYear As Guid, ByVal SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectRequiredDurationStatsModel))
		Dim ServerReply = Await New DataProxy.DiaryProxy(UseMaster, False).SelectRequiredDurationStatsAsync(ActivityPlanYear, SessionNo)
		Await LoadListAsync(ServerReply)
		Return ServerReply
	End Function

	Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectRequiredDurationStatsModel)) As Task
		' The list is cleared only on a successful reply. On failure the existing items are kept
		' and, further down, no notification or record refresh happens.
		If ServerReply.Success = True Then VmList.Clear()
		For Each Diary_SelectRequiredDurationStatsModel As Diary_SelectRequiredDurationStatsModel In ServerReply.ModelList
			' No explicit add is needed because the attached constructor puts each item into
			' VmList. Awaiting inside the loop initialises the items one at a time, in the order
			' the server returned them.
			Await New Diary_SelectRequiredDurationStatsViewModel(Me, True) With {
				.ItemModel = Diary_SelectRequiredDurationStatsModel
			}.InitialiseDataloadAsync()
		Next

		If ServerReply.Success = True Then
			RaisePropertyChanged("vmList")
			' Runs after the notification so the first record is selected from the refilled list.
			RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
		End If
	End Function
End Class

Public Class Diary_SelectRequiredDurationStatsViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' Returns the base's ParentListCollection, which the item constructor assigns only outside
	''' design mode.
	''' </summary>
	Public ReadOnly Property ParentCollection As Diary_SelectRequiredDurationStatsViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property

	''' <summary>
	''' Wraps ItemModelBase, which the design-mode factory sets directly.
	''' </summary>
	Public Property ItemModel As Diary_SelectRequiredDurationStatsModel
		Set(ByVal value As Diary_SelectRequiredDurationStatsModel)
			ItemModelBase = value
		End Set
		Get
			Return ItemModelBase
		End Get
	End Property

	<VSEditor("", "ActivityPlanType", MaxLength:=1)>
	Public Property ActivityPlanType As String
		Set(ByVal value As String)
			' A Nothing value is ignored, so a string field is cleared by assigning "" rather than
			' Nothing. The model and the modified flags are marked even when ChangePropertyValue
			' reports no change, and orig is read first so PropertyModified receives the value
			' before the change.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim orig As String = ItemModel.ActivityPlanType
				If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then RaisePropertyChanged("ActivityPlanType")
				ItemModel.MarkAsModified()
				' Only attached items pass the modified flag up to the collection.
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ActivityPlanType", orig, True)
			End If
		End Set
		Get
			' The designer gets placeholder text so bound controls show something without a model.
			If Bootstrapper.IsDesignMode Then
				Return "(ActivityPlanType Value)"
			ElseIf ItemModel Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.ActivityPlanType
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_Label As String
		Get
			Dim LabelDsc As String = ""
			' If the user hook returns True, the LabelDsc it filled in is used. Otherwise the
			' language lookup runs, with the English caption as its default.
			If UserGetLabelDsc("ActivityPlanType", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_Visible As Boolean
		Get
			' An explicit True or False from the user hook wins. By default, grid view hides an
			' empty value and every other view mode shows the field. Because VB's = treats Nothing
			' as "", a field whose model value is Nothing is also hidden in grid view.
			Select Case UserCodeCheckVisibility("ActivityPlanType")
				Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
					If (ViewMode) = (TortenixCoreEnums.ViewModeEnum.GridView) Then
						If (ActivityPlanType) = ("") Then Return False
						Return True
					Else
						'Editor/Section is demanding the control is visible
						Return True
					End If
			End Select
			' Reached only for hook results not listed in the cases above.
			Return False
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("ActivityPlanType")
			' The fixed hint is used when the user hook yields "" or Nothing, since both compare
			' equal to "".
			If ToolTip = "" Then ToolTip = "Enter ActivityPlanType"
			Return ToolTip
		End Get
	End Property

	<VSEditor("", "ActivityRateDsc", MaxLength:=500)>
	Public Property ActivityRateDsc As String
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim orig As String = ItemModel.ActivityRateDsc
				If ChangePropertyValue(ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then RaisePropertyChanged("ActivityRateDsc")
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ActivityRateDsc", orig, True)
			End If
		End Set
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ActivityRateDsc Value)"
			ElseIf ItemModel Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.ActivityRateDsc
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityRateDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("ActivityRateDsc", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property ActivityRateDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRateDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
					If (ViewMode) = (TortenixCoreEnums.ViewModeEnum.GridView) Then
						If (ActivityRateDsc) = ("") Then Return False
						Return True
					Else
						'Editor/Section is demanding the control is visible
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ActivityRateDsc_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("ActivityRateDsc")
			If ToolTip = "" Then ToolTip = "Enter ActivityRateDsc"
			Return ToolTip
		End Get
	End Property

	<VSEditor("", "NoOfPupils")>
	Public Property NoOfPupils As Integer?
		Set(ByVal value As Integer?)
			' Unlike the string setters, Nothing is accepted here so the value can be cleared. The
			' _Visible notification is raised too because grid visibility depends on this value.
			If ItemModel IsNot Nothing Then
				Dim orig As Integer? = ItemModel.NoOfPupils
				If ChangePropertyValue(ItemModel.NoOfPupils, value, "NoOfPupils") Then
					RaisePropertyChanged("NoOfPupils")
					RaisePropertyChanged("NoOfPupils_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("NoOfPupils", orig, True)
			End If
		End Set
		Get
			' Design mode gets a sample value of 1.
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel Is Nothing Then
				Return Nothing
			ElseIf ItemModel.NoOfPupils Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.NoOfPupils
			End If
		End Get
	End Property

	Public ReadOnly Property NoOfPupils_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("NoOfPupils", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
			Return LabelDsc
		End Get
	End Property

	Public Property NoOfPupils_IsChecked As Boolean
		Set(value As Boolean)
			' Setting False clears NoOfPupils through its own setter, which marks everything
			' modified. Setting True changes nothing, so the getter stays False until a value is
			' assigned. For example, with NoOfPupils = 5, assigning False makes it Nothing, the
			' getter then reads False, and PropertyModified receives prev = True.
			Dim prev As Boolean = NoOfPupils.HasValue
			If value = False Then NoOfPupils = Nothing
			RaisePropertyChanged("NoOfPupils_IsChecked")
			RaisePropertyChanged("NoOfPupils_Visible")
			PropertyModified("NoOfPupils_IsChecked", prev, True)
		End Set
		Get
			Return NoOfPupils.HasValue
		End Get
	End Property

	Public ReadOnly Property NoOfPupils_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoOfPupils")
				Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
					If (ViewMode) = (TortenixCoreEnums.ViewModeEnum.GridView) Then
						' A zero count hides the field in grid view. A Nothing count makes the
						' comparison Nothing, which If treats as False, so an empty count stays
						' visible.
						If (NoOfPupils) = (0) Then Return False
						Return True
					Else
						'Editor/Section is demanding the control is visible
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property NoOfPupils_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("NoOfPupils")
			If ToolTip = "" Then ToolTip = "Enter NoOfPupils"
			Return ToolTip
		End Get
	End Property

	<VSEditor("", "RequiredDuration")>
	Public Property RequiredDuration As Integer?
		Set(ByVal value As Integer?)
			If ItemModel IsNot Nothing Then
				Dim orig As Integer? = ItemModel.RequiredDuration
				If ChangePropertyValue(ItemModel.RequiredDuration, value, "RequiredDuration") Then
					RaisePropertyChanged("RequiredDuration")
					RaisePropertyChanged("RequiredDuration_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("RequiredDuration", orig, True)
			End If
		End Set
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel Is Nothing Then
				Return Nothing
			ElseIf ItemModel.RequiredDuration Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.RequiredDuration
			End If
		End Get
	End Property

	Public ReadOnly Property RequiredDuration_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("RequiredDuration", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
			Return LabelDsc
		End Get
	End Property

	Public Property RequiredDuration_IsChecked As Boolean
		Set(value As Boolean)
			' Follows the same pattern as NoOfPupils_IsChecked: only False has an effect, clearing
			' the duration through its setter.
			Dim prev As Boolean = RequiredDuration.HasValue
			If value = False Then RequiredDuration = Nothing
			RaisePropertyChanged("RequiredDuration_IsChecked")
			RaisePropertyChanged("RequiredDuration_Visible")
			PropertyModified("RequiredDuration_IsChecked", prev, True)
		End Set
		Get
			Return RequiredDuration.HasValue
		End Get
	End Property

	Public ReadOnly Property RequiredDuration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RequiredDuration")
				Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
					If (ViewMode) = (TortenixCoreEnums.ViewModeEnum.GridView) Then
						' Same rule as the pupil count: a duration of 0 hides the column, while
						' Nothing leaves it visible.
						If (RequiredDuration) = (0) Then Return False
						Return True
					Else
						'Editor/Section is demanding the control is visible
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property RequiredDuration_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("RequiredDuration")
			If ToolTip = "" Then ToolTip = "Enter RequiredDuration"
			Return ToolTip
		End Get
	End Property

	<VSEditor("", "TeachingGroup", MaxLength:=20)>
	Public Property TeachingGroup As String
		Set(ByVal value As String)
			' Nothing is ignored here too, and the modified flags are set even when the group text
			' is unchanged.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim orig As String = ItemModel.TeachingGroup
				If ChangePropertyValue(ItemModel.TeachingGroup, value, "TeachingGroup") Then RaisePropertyChanged("TeachingGroup")
				ItemModel.MarkAsModified()
				If Attached = True Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("TeachingGroup", orig, True)
			End If
		End Set
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(TeachingGroup Value)"
			ElseIf ItemModel Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.TeachingGroup
			End If
		End Get
	End Property

	Public ReadOnly Property TeachingGroup_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("TeachingGroup", LabelDsc) = False Then Return XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property TeachingGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeachingGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
					If (ViewMode) = (TortenixCoreEnums.ViewModeEnum.GridView) Then
						If (TeachingGroup) = ("") Then Return False
						Return True
					Else
						'Editor/Section is demanding the control is visible
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property TeachingGroup_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("TeachingGroup")
			If ToolTip = "" Then ToolTip = "Enter TeachingGroup"
			Return ToolTip
		End Get
	End Property

	''' <summary>
	''' Delegates to the owning collection. It yields Nothing when there is none, as for items built
	''' in design mode.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentUpdateableViewModel
			End If
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property

	Public Sub New(ByVal ParentCollection As Diary_SelectRequiredDurationStatsViewModelCollection, ByVal Attach As Boolean)
		' In design mode the item gets no parent, is not marked attached and is not added to any
		' list.
		If Bootstrapper.IsDesignMode = False Then
			ParentListCollection = ParentCollection
			Attached = Attach
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If

		' Set before InitialiseViewModel so initialisation can use it.
		ItemTypeDsc = "Diary_SelectRequiredDurationStatss"
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Builds a fresh sample item with an empty model on every read. Since the constructor skips
	''' attaching in design mode, the throwaway collection stays empty, and the getters return their
	''' placeholder values whatever the model holds.
	''' </summary>
	Public Shared ReadOnly Property Diary_SelectRequiredDurationStatsViewModel_DesignMode As Diary_SelectRequiredDurationStatsViewModel
		Get
			Dim Diary_SelectRequiredDurationStatsViewModel As New Diary_SelectRequiredDurationStatsViewModel(New Diary_SelectRequiredDurationStatsViewModelCollection, True)
			Dim Diary_SelectRequiredDurationStatsModel As New Diary_SelectRequiredDurationStatsModel
			Diary_SelectRequiredDurationStatsViewModel.ItemModelBase = Diary_SelectRequiredDurationStatsModel

			Return Diary_SelectRequiredDurationStatsViewModel
		End Get
	End Property

End Class
